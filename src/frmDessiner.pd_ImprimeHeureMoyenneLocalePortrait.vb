Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing ' permet d'imprimer
Imports System.Math

Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Print-page handler for the portrait layout. It draws a header of site details, then the dial
    ''' in dial coordinates mapped onto the page through A4, PosX and PosY. Optional layers follow
    ''' in a fixed order: meridian, date figures, hour lines, temporal, Babylonian and Italian
    ''' hours, legal-time curves, then anniversaries. Later layers print over earlier ones.
    ''' </summary>
    Private Sub pd_ImprimeHeureMoyenneLocalePortrait(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        'cette sub est appelée par pd_PrintPage sur demande de l'utilisateur ( click dans le menu "fichier")
        Dim g As Graphics = ev.Graphics
        Dim nlgn As Integer, i As Integer, j As Integer
        Dim RayonX As Single, RayonY As Single, rayonCercle As Single
        Dim Dx As Single, Dy As Single, FX As Single, FY As Single ' coordonnées des cercles et de leurs centres
        Dim NbCar As Integer, DecalX As Single ' décalage du libellé de l'heure
        Dim pbBlue1 As New Pen(Color.FromArgb(0, 0, 255), 1)   ' bleu foncé 'grands cercles  Heure du milieu entre la pointe et la patis
        Dim pbBlue2 As New Pen(Color.FromArgb(59, 175, 255), 1)   ' bleu clair 'grands cercles      "     "         "          "         "       "
        Dim pbBlue3 As New Pen(Color.FromArgb(116, 255, 226), 1)   ' bleu vert 'grands cercles     "     "         "          "         "       "
        Dim pbBlue4 As New Pen(Color.FromArgb(168, 255, 173), 1)   ' vert 'grands cercles          "     "         "          "         "       "
        Dim pbBlue5 As New Pen(Color.FromArgb(225, 255, 114), 1)   ' vert jaune  'grands cercles   "     "         "          "         "       "
        Dim pbBlue6 As New Pen(Color.FromArgb(255, 166, 56), 1)   ' orange 'grands cercles        "     "         "          "         "       "
        Dim pbBlue7 As New Pen(Color.FromArgb(255, 0, 0), 1)   ' rouge 'grands cercles         "     "         "          "         "       "
        Dim pcBlue1 As New SolidBrush(Color.FromArgb(0, 0, 255))    ' bleu foncé 'grands cercles Heure du milieu entre la pointe et la patis
        Dim pcBlue2 As New SolidBrush(Color.FromArgb(59, 175, 255))    ' bleu clair 'grands cercles      "     "         "          "         "
        Dim pcBlue3 As New SolidBrush(Color.FromArgb(116, 255, 226))    ' bleu vert 'grands cercles      "     "         "          "         "
        Dim pcBlue4 As New SolidBrush(Color.FromArgb(168, 255, 173))    ' vert 'grands cercles       "     "         "          "         "
        Dim pcBlue5 As New SolidBrush(Color.FromArgb(225, 255, 114))    ' vert jaune 'grands cercles      "     "         "          "         "
        Dim pcBlue6 As New SolidBrush(Color.FromArgb(255, 166, 56))    ' orange 'grands cercles      "     "         "          "         "
        Dim pcBlue7 As New SolidBrush(Color.FromArgb(255, 0, 0))    ' rouge 'grands cercles      "     "         "          "         "
        Dim pbRed1 As New Pen(Color.FromArgb(255, 0, 0), 1)   ' grands cercles Heure du milieu entre la pointe et la patis
        Dim pbRed2 As New Pen(Color.FromArgb(255, 175, 59), 1)   ' grands cercles      "     "         "          "         "
        Dim pbRed3 As New Pen(Color.FromArgb(226, 255, 116), 1)   ' grands cercles      "     "         "          "         "
        Dim pbRed4 As New Pen(Color.FromArgb(173, 255, 168), 1)   ' grands cercles      "     "         "          "         "
        Dim pbRed5 As New Pen(Color.FromArgb(114, 255, 225), 1)   ' grands cercles      "     "         "          "         "
        Dim pbRed6 As New Pen(Color.FromArgb(56, 166, 255), 1)   ' grands cercles      "     "         "          "         "
        Dim pbRed7 As New Pen(Color.FromArgb(0, 0, 255), 1)   ' grands cercles      "     "         "          "         "
        Dim pcRed1 As New SolidBrush(Color.FromArgb(0, 0, 255))    ' grands cercles Heure du milieu entre la pointe et la patis
        Dim pcRed2 As New SolidBrush(Color.FromArgb(59, 175, 255))    ' grands cercles      "     "         "          "         "
        Dim pcRed3 As New SolidBrush(Color.FromArgb(116, 255, 226))    ' grands cercles      "     "         "          "         "
        Dim pcRed4 As New SolidBrush(Color.FromArgb(168, 255, 173))    ' grands cercles      "     "         "          "         "
        Dim pcRed5 As New SolidBrush(Color.FromArgb(225, 255, 114))    ' grands cercles      "     "         "          "         "
        Dim pcRed6 As New SolidBrush(Color.FromArgb(255, 166, 56))    ' grands cercles      "     "         "          "         "
        Dim pcRed7 As New SolidBrush(Color.FromArgb(255, 0, 0))    ' grands cercles      "     "         "          "         "

        Dim pmHcGries As New Pen(Color.Gray, 0.5)   ' gris press moy dessin au tracé
        Dim plargGray As New Pen(Color.Gray, 1)     ' gris press légèremnt moy dessin au tracé
        Dim prègneGray As New Pen(Color.Gray, 2)    ' gris Grosse épaisseur dessin au tracé
        Dim pfaibBlue1 As New Pen(Color.FromArgb(0, 0, 255), 1)   ' bleu foncé  lignes Tfaibles bleues Heures Temporaires initiales
        Dim pfaibBlue2 As New Pen(Color.FromArgb(59, 175, 255), 1)   ' bleu clair lignes Tfaible bleues Heures Temporaires initiales
        Dim pfaibBlue3 As New Pen(Color.FromArgb(116, 255, 226), 1)   ' bleu vert lignes Tfaibles bleues Heures Temporaires initiales
        Dim pfaibBlue4 As New Pen(Color.FromArgb(168, 255, 173), 1)   ' vert lignes Tfaibles bleues Heures Temporaires initiales
        Dim pfaibBlue5 As New Pen(Color.FromArgb(225, 255, 114), 1)   ' vert jaune lignes Tfaibles bleues Heures Temporaires initiales
        Dim pfaibBlue6 As New Pen(Color.FromArgb(255, 166, 56), 1)   ' orange lignes Tfaibles bleues Heures Temporaires initiales
        Dim pfaibBlue7 As New Pen(Color.FromArgb(255, 0, 0), 1)   ' rouge  lignes Tfaibles bleues Heures Temporaires initiales
        Dim pfaibRed1 As New Pen(Color.FromArgb(255, 0, 0), 1)   ' rouge  lignes Tfaibles rouges Heures Temporaires initiales
        Dim pfaibRed2 As New Pen(Color.FromArgb(255, 175, 59), 1)   ' orange  lignes Tfaibles rouges Heures Temporaires initiales
        Dim pfaibRed3 As New Pen(Color.FromArgb(226, 255, 116), 1)   ' jaune vert  lignes Tfaibles rouges Heures Temporaires initiales
        Dim pfaibRed4 As New Pen(Color.FromArgb(173, 255, 168), 1)   ' vert  lignes Tfaibles rouges Heures Temporaires initiales
        Dim pfaibRed5 As New Pen(Color.FromArgb(114, 255, 225), 1)   ' bleu vert  lignes Tfaibles rouges Heures Temporaires initiales
        Dim pfaibRed6 As New Pen(Color.FromArgb(56, 166, 255), 1)   ' bleu clair  lignes Tfaibles rouges Heures Temporaires initiales
        Dim pfaibRed7 As New Pen(Color.FromArgb(0, 0, 255), 1)   ' bleu foncé  lignes Tfaibles rouges Heures Temporaires initiales

        Dim XTro As Single, DiamCercle As Single
        Dim RayonFX As Single, RayonFY As Single
        Dim R As Integer, V As Integer, B As Integer
        Dim tt As Single
        Dim Chaine As String

        '******imprimer Date et les infos
        Dim PaperWith, PaperHeight As Single
        ' PaperSize is given in hundredths of an inch, which is the same unit the print Graphics
        ' uses by default. Page width, page height and HLigne are all in this unit.
        PaperWith = ev.PageSettings.PaperSize.Width  '21 cm en portrait largeur de la page
        PaperHeight = ev.PageSettings.PaperSize.Height '29.7 cm en portrait hauteur de la page

        Dim LaFont1 As New Font("Arial", 8)
        Dim HLigne As Single
        ' The line height of the 8-point font sets the vertical spacing of the header rows and the
        ' margins used in the scale.
        HLigne = LaFont1.GetHeight(g)
        ' dans le calcul ci-dessous je met la hauteur d'une taille =  8 * HLigne
        Dim hauteur As Single
        hauteur = 8 * HLigne   'c'est la hauteur du texte occupée sur la page
        ' The scale comes from the height alone: the paper height minus eight text lines, divided
        ' by the vertical span of the dial. For example, (1169 - 104) / 200 = 5.325 page units per
        ' dial unit. maxY must exceed minY, because equal values give no finite scale.
        A4 = CSng((PaperHeight - hauteur) / (maxY - minY))

        Dim fdx As Single, fdY As Single

        Dim PosX As Single, PosY As Single

        ' This centres the horizontal span minX..maxX on the page. For example, with width 827, A4
        ' = 5, minX = -50 and maxX = 70: PosX = 413.5 - 50 = 363.5, minX maps to 113.5, maxX maps
        ' to 713.5, and the midpoint is 413.5.
        PosX = (PaperWith / 2) - ((maxX * A4 + minX * A4) / 2)
        PosY = (maxY * A4) + HLigne * 5
        '*****************************************************************
        '*****************************************************************
        'Define pens and brushes to be used
        Dim pbBlack1 As New Pen(Color.Black, 0.5)
        Dim pbBlack2 As New Pen(Color.Black, 1)
        Dim pbBlack3 As New Pen(Color.Black, 2.5)
        Dim pbOrange As New Pen(Color.Orange, 0.5)           ' stylo orange epaisseur 0,5 mm
        Dim pbRed As New Pen(Color.Red, 0.5)           ' stylo rouge epaisseur 0,5 mm
        Dim pbRouge1 As New Pen(Color.Red, 1)           ' stylo rouge epaisseur 1 mm
        Dim pbLime As New Pen(Color.Lime, 1)           ' stylo Lime épaisseur 1 mm
        Dim pbEcliptiqueNord As New Pen(Color.DodgerBlue, 0.5)
        Dim pbEcliptiqueSud As New Pen(Color.Turquoise, 0.5)
        Dim pbEclipFaible As New Pen(Color.Magenta, 0.5)
        Dim pcBlack As New SolidBrush(Color.Black)
        '#############################################"
        g.DrawString(frmParamCadran.txtLieuDit.Text, New Font("Arial", 9), Brushes.Black, HLigne * 2, HLigne)

        ' The header rows go at HLigne * 1, 2 and 3. Row HLigne * 4 is left for the legal-time
        ' heading drawn further down.
        g.DrawString(lblLatitude.Text & "     " & lblLongitude.Text & "     " & lblDéclinaison.Text, New Font("Arial", 8), Brushes.Black, HLigne * 2, HLigne * 2)
        g.DrawString(lblStyle.Text, New Font("Arial", 8), Brushes.Black, HLigne * 2, HLigne * 3)     ' TYPE DE CADRAN

        ' The meridian, date figures and hour lines are drawn only after a declination exists. The
        ' temporal, Babylonian, Italian, legal and anniversary layers below do not depend on it.
        If flagDéclinaisonFait Then   'déclinaison dessinée
            If flagBaMéridien = False Then
                Dim pbBlue As New Pen(Color.DodgerBlue)
                '   dessine la méridienne
                Dim P1MéridY As New PointF()
                Dim P2MéridY As New PointF()
                ' The meridian is the vertical line x = 0, running from YcadMax to YcadMin.
                FX = 0
                FY = YcadMax
                ' Every dial point goes through the same mapping. X is scaled and shifted, and Y
                ' is negated because page Y grows downward. For example, with A4 = 5, PosX = 363.5
                ' and PosY = 400, the dial point (0, 20) prints at (363.5, 300).
                FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                P1MéridY.X = FX : P1MéridY.Y = FY
                fdx = 0
                fdY = YcadMin
                fdx = fdx * A4 + PosX : fdY = fdY * (-A4) + PosY
                P2MéridY.X = fdx : P2MéridY.Y = fdY
                g.DrawLine(pbBlue, P1MéridY, P2MéridY)
            End If
            ' dessine les heures étoilées dessinées
            If flagDesMinutes = False Then   ' si les minutes ne sont PAS dessinées
                If flagBaCercles = False Then      ' si Traits et lignes non cochés
                    'dessine les grands cercles
                    ' R = 2 donc j'ai 8 rayons par figure ce qui correspond exactement au nb de jours dans un cycle de Hipparchus
                    'la ligne commence par les 16 lignes au dessus
                    '1 = 16 lignes (8 pour le tropique du Cancer Nord et 8 pour le Capricorne Sud)
                    '2 = 4 ligne  (2 pour l'equinoxe Nord et 2 pour l'equinoxe Sud)
                    '3 = 16 lignes (8 pour le tropique du Cancer Sud et 8 pour le Capricorne Nord)
                    nlgn = upDcliXY
                    For i = 0 To nlgn
                        Dim pRed As New Pen(Color.Red, 1)
                        For j = 2 To 8  ' j = 2 donc 8 rayons par figure (1 figure pour chaque mois de l'année
                            'equinoxes , cancer et capricorne)
                            If DcliXY(i, j).X = 0 Then GoTo ligTrace1gCer
                            FX = DcliXY(i, j).Xo : FY = DcliXY(i, j).Yo
                            FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                            RayonX = DcliXY(i, 1).Ro : Rayony = DcliXY(i, 1).Ro
                            ' Only Ro values of exactly 8, 12 or 16 set the size, and each shifts
                            ' the point by half the size so the circle is centred on it: 8 gives a
                            ' shift of 4. Any other Ro leaves RayonCercle at its previous value (0
                            ' before the first match) and the point unshifted.
                            If RayonX = 8.0! Then RayonCercle = RayonX : FX = FX - 4 : FY = FY - 4
                            If RayonX = 12.0! Then RayonCercle = RayonX : FX = FX - 6 : FY = FY - 6
                            If RayonX = 16.0! Then RayonCercle = RayonX : FX = FX - 8 : FY = FY - 8
                            '*******************************************
                            Dim RectangleF1 As New System.Drawing.RectangleF(FX, FY, RayonCercle, RayonCercle)
                            ' If any of the three hour flags is set, a thin black outline is
                            ' drawn. The next test is true only when none of them is set, so the
                            ' colour appears alone then and black appears alone otherwise.
                            If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawEllipse(pbBlack1, RectangleF1)
                            If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                                If flagColorVar = False Then g.DrawEllipse(pRed, RectangleF1)
                                If flagColorVar = True Then
                                    '==================================
                                    If FlagHemiNord = True Then
                                        If j = 2 Then g.DrawEllipse(pbBlue1, RectangleF1)
                                        If j = 3 Then g.DrawEllipse(pbBlue2, RectangleF1)
                                        If j = 4 Then g.DrawEllipse(pbBlue3, RectangleF1)
                                        If j = 5 Then g.DrawEllipse(pbBlue4, RectangleF1)
                                        If j = 6 Then g.DrawEllipse(pbBlue5, RectangleF1)
                                        If j = 7 Then g.DrawEllipse(pbBlue6, RectangleF1)
                                        If j = 8 Then g.DrawEllipse(pbBlue7, RectangleF1)
                                    End If

                                    If FlagHemiSud = True Then
                                        If j = 2 Then g.DrawEllipse(pbRed1, RectangleF1)
                                        If j = 3 Then g.DrawEllipse(pbRed2, RectangleF1)
                                        If j = 4 Then g.DrawEllipse(pbRed3, RectangleF1)
                                        If j = 5 Then g.DrawEllipse(pbRed4, RectangleF1)
                                        If j = 6 Then g.DrawEllipse(pbRed5, RectangleF1)
                                        If j = 7 Then g.DrawEllipse(pbRed6, RectangleF1)
                                        If j = 8 Then g.DrawEllipse(pbRed7, RectangleF1)
                                    End If
                                End If
                                '===================================
                            End If 'flagheuretemporaire
ligTrace1gCer:
                        Next j
                    Next i
                End If    ' si Traits et lignes le sont
                'dessine les pastilles
                'la ligne commence par les 16 lignes au dessus (voir en haut pour commentaire)
                If flagPastilles = True Then   ' si  pastilles cochées
                    ' The dots read the same DcliXY rows and columns as the circles, so the dots
                    ' and circles always coincide.
                    nlgn = upDcliXY
                    For i = 0 To nlgn
                        Dim pcRed As New SolidBrush(Color.Red)
                        For j = 2 To 8    ' j = 2 donc 8 rayons par figure (1 figure pour chaque mois de l'année equinoxes , cancer et capricorne
                            If DcliXY(i, j).X = 0 Then GoTo ligTrace1gPast
                            FX = DcliXY(i, j).Xo : FY = DcliXY(i, j).Yo
                            FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                            RayonFX = DcliXY(i, 1).Ro : RayonFY = DcliXY(i, 1).Ro
                            If RayonFX = 8.0! Then DiamCercle = RayonFX : FX = FX - 4 : FY = FY - 4
                            If RayonFX = 12.0! Then DiamCercle = RayonFX : FX = FX - 6 : FY = FY - 6
                            If RayonFX = 16.0! Then DiamCercle = RayonFX : FX = FX - 8 : FY = FY - 8
                            ' The black fill takes its size straight from Ro, while the coloured
                            ' fills use DiamCercle. The two agree only when Ro is 8, 12 or 16. For
                            ' any other Ro, the black dot keeps the raw size, and the coloured dot
                            ' keeps the last matched size.
                            If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.FillEllipse(pcBlack, New System.Drawing.RectangleF(FX, FY, RayonFX, RayonFY))   ' ici on dessine noir quelque soit le milieu
                            ' moyen, toujours pastilles , mème horizontales. Sauf si HtMilieu=True = heures de la marche du soleil
                            If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                                If flagColorVar = False Then g.FillEllipse(pcRed, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                If flagColorVar = True Then
                                    '==================================
                                    If FlagHemiNord = True Then
                                        If j = 2 Then g.FillEllipse(pcBlue1, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                        If j = 3 Then g.FillEllipse(pcBlue2, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                        If j = 4 Then g.FillEllipse(pcBlue3, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                        If j = 5 Then g.FillEllipse(pcBlue4, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                        If j = 6 Then g.FillEllipse(pcBlue5, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                        If j = 7 Then g.FillEllipse(pcBlue6, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                        If j = 8 Then g.FillEllipse(pcBlue7, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                    End If

                                    If FlagHemiSud = True Then
                                        If j = 2 Then g.FillEllipse(pcRed7, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                        If j = 3 Then g.FillEllipse(pcRed6, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                        If j = 4 Then g.FillEllipse(pcRed5, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                        If j = 5 Then g.FillEllipse(pcRed4, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                        If j = 6 Then g.FillEllipse(pcRed3, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                        If j = 7 Then g.FillEllipse(pcRed2, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                        If j = 8 Then g.FillEllipse(pcRed1, New System.Drawing.RectangleF(FX, FY, DiamCercle, DiamCercle))
                                    End If
                                End If
                                '====================================
                            End If

ligTrace1gPast:   'label où il n'y a rien est trouvé ( ligne horizontale)
                        Next j
                    Next i
                End If    ' si pastilles cochées
                ' Dessine les lignes d'aprés la table de mesures des droites principales pour les grandes cercles
                ' la ligne commence par les 16 lignes au dessus (voir en haut)
                If flagBaCercles = True Then   'si traits et cercles cochés
                    'dessine les grands cercles sous forme de lignes
                    'sous forme de lignes car les autres jalons sont remplacés par des lignes
                    For i = 1 To upTA - 1
                        ' Each pass joins TA(i - 1) to TA(i), so the polyline runs from TA(0) to
                        ' TA(upTA - 1). If upTA is below 2, nothing is drawn. TB through TG follow
                        ' the same pattern.
                        Dx = TA(i - 1).X : Dy = TA(i - 1).Y
                        FX = TA(i).X : FY = TA(i).Y
                        Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                        FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                        Dim P1h3 As New PointF()
                        Dim P2h3 As New PointF()
                        P1h3.X = Dx : P1h3.Y = Dy : P2h3.X = FX : P2h3.Y = FY
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(pbBlack1, P1h3, P2h3)  ' ici on dessine en noir
                        ' quelque soit lee milieu moyen, toujours les lignes , mème horizontales
                        ' sauf si HtMilieu=True = heures de la marche du soleil
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(pbRed, P1h3, P2h3)
                            ' The colour index follows the table order (TA uses 1, up to TG using
                            ' 7). This matches the j = 2..8 colours of the circle mode, so a date
                            ' curve keeps its colour when switched between circles and lines.
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(pbBlue1, P1h3, P2h3)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(pbRed1, P1h3, P2h3)
                        End If
                    Next i
                    For i = 1 To upTB - 1
                        Dx = TB(i - 1).X : Dy = TB(i - 1).Y
                        FX = TB(i).X : FY = TB(i).Y
                        Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                        FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                        Dim P1h3x1 As New PointF()
                        Dim P2h3x1 As New PointF()
                        P1h3x1.X = Dx : P1h3x1.Y = Dy : P2h3x1.X = FX : P2h3x1.Y = FY
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(pbBlack1, P1h3x1, P2h3x1)  ' ici on dessine en noir
                        ' quelque soit lee milieu moyen, toujours les lignes , mème horizontales
                        ' sauf si HtMilieu=True = heures de la marche du soleil
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(pbRed, P1h3x1, P2h3x1)
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(pbBlue2, P1h3x1, P2h3x1)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(pbRed2, P1h3x1, P2h3x1)
                        End If
                    Next i
                    For i = 1 To upTC - 1
                        Dx = TC(i - 1).X : Dy = TC(i - 1).Y
                        FX = TC(i).X : FY = TC(i).Y
                        Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                        FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                        Dim P1h3x2 As New PointF()
                        Dim P2h3x2 As New PointF()
                        P1h3x2.X = Dx : P1h3x2.Y = Dy : P2h3x2.X = FX : P2h3x2.Y = FY
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(pbBlack1, P1h3x2, P2h3x2)  ' ici on dessine en noir
                        ' quelque soit lee milieu moyen, toujours les lignes , mème horizontales
                        ' sauf si HtMilieu=True = heures de la marche du soleil
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(pbRed, P1h3x2, P2h3x2)
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(pbBlue3, P1h3x2, P2h3x2)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(pbRed3, P1h3x2, P2h3x2)
                        End If
                    Next i
                    For i = 1 To upTD - 1
                        Dx = TD(i - 1).X : Dy = TD(i - 1).Y
                        FX = TD(i).X : FY = TD(i).Y
                        Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                        FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                        Dim P1h3x3 As New PointF()
                        Dim P2h3x3 As New PointF()
                        P1h3x3.X = Dx : P1h3x3.Y = Dy : P2h3x3.X = FX : P2h3x3.Y = FY
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(pbBlack1, P1h3x3, P2h3x3)  ' ici on dessine en noir
                        ' quelque soit lee milieu moyen, toujours les lignes , mème horizontales
                        ' sauf si HtMilieu=True = heures de la marche du soleil
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(pbRed, P1h3x3, P2h3x3)
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(pbBlue4, P1h3x3, P2h3x3)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(pbRed4, P1h3x3, P2h3x3)
                        End If
                    Next i
                    For i = 1 To upTE - 1
                        Dx = TE(i - 1).X : Dy = TE(i - 1).Y
                        FX = TE(i).X : FY = TE(i).Y
                        Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                        FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                        Dim P1h3x4 As New PointF()
                        Dim P2h3x4 As New PointF()
                        P1h3x4.X = Dx : P1h3x4.Y = Dy : P2h3x4.X = FX : P2h3x4.Y = FY
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(pbBlack1, P1h3x4, P2h3x4)  ' ici on dessine en noir
                        ' quelque soit lee milieu moyen, toujours les lignes , mème horizontales
                        ' sauf si HtMilieu=True = heures de la marche du soleil
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(pbRed, P1h3x4, P2h3x4)
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(pbBlue5, P1h3x4, P2h3x4)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(pbRed5, P1h3x4, P2h3x4)
                        End If
                    Next i
                    For i = 1 To upTF - 1
                        Dx = TF(i - 1).X : Dy = TF(i - 1).Y
                        FX = TF(i).X : FY = TF(i).Y
                        Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                        FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                        Dim P1h3x5 As New PointF()
                        Dim P2h3x5 As New PointF()
                        P1h3x5.X = Dx : P1h3x5.Y = Dy : P2h3x5.X = FX : P2h3x5.Y = FY
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(pbBlack1, P1h3x5, P2h3x5)  ' ici on dessine en noir
                        ' quelque soit lee milieu moyen, toujours les lignes , mème horizontales
                        ' sauf si HtMilieu=True = heures de la marche du soleil
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(pbRed, P1h3x5, P2h3x5)
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(pbBlue6, P1h3x5, P2h3x5)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(pbRed6, P1h3x5, P2h3x5)
                        End If
                    Next i
                    For i = 1 To upTG - 1
                        Dx = TG(i - 1).X : Dy = TG(i - 1).Y
                        FX = TG(i).X : FY = TG(i).Y
                        Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                        FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                        Dim P1h3x6 As New PointF()
                        Dim P2h3x6 As New PointF()
                        P1h3x6.X = Dx : P1h3x6.Y = Dy : P2h3x6.X = FX : P2h3x6.Y = FY
                        If flagHeuresTemporaires = True Or flagHeuresBabyloniques = True Or flagHeuresItaliques = True Then g.DrawLine(pbBlack1, P1h3x6, P2h3x6)  ' ici on dessine en noir
                        ' quelque soit lee milieu moyen, toujours les lignes , mème horizontales
                        ' sauf si HtMilieu=True = heures de la marche du soleil
                        If flagHeuresTemporaires = False And flagHeuresBabyloniques = False And flagHeuresItaliques = False Then
                            If flagColorVar = False Then g.DrawLine(pbRed, P1h3x6, P2h3x6)
                            If FlagHemiNord = True And flagColorVar = True Then g.DrawLine(pbBlue7, P1h3x6, P2h3x6)
                            If FlagHemiSud = True And flagColorVar = True Then g.DrawLine(pbRed7, P1h3x6, P2h3x6)
                        End If
                    Next i
                End If   ' si lignes traits et cercles cochés
                '===============================================================================================================================================
                'dessine les heures sous forme de lignes
                For i = 0 To upHeureXY
                    ' The label is shifted 7 units left per character, so "12" moves 14 units
                    ' left. This keeps longer labels from running past the outer end of the line.
                    NbCar = Len(HeureXY(i).Heure) : DecalX = -7 * NbCar
                    Dx = HeureXY(i).x1 : Dy = HeureXY(i).y1 : FX = (HeureXY(i).x2) : FY = (HeureXY(i).y2)
                    Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                    FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                    HrX = HeureXY(i).x2 : HrY = HeureXY(i).y2
                    HrX = HrX * A4 + PosX : HrY = HrY * (-A4) + PosY
                    ' XTro keeps the page X of the outer end of the "12" line. It is set only when
                    ' such a line is present.
                    If HeureXY(i).Heure = "12" Then XTro = HrX ' XTro sert à dessiner les labels heure plus loin
                    Dim P1Hr As New PointF()
                    Dim P2Hr As New PointF()
                    P1Hr.X = Dx : P1Hr.Y = Dy : P2Hr.X = FX : P2Hr.Y = FY
                    g.DrawLine(pbBlack2, P1Hr, P2Hr)    ' dessine les heures
                    g.DrawString(HeureXY(i).Heure, New Font("Arial", 12), Brushes.Black, New PointF(HrX + DecalX, HrY))

                Next i   ' heures sous forme de lignes
            End If   'si minutes non dessinées
        End If   ' si déclinaison dessinée

        '=============================================================================
        If flagHeuresTemporaires = True Then   'cochée
            ' dessine d'abord les lignes sauf pour les cadrans horaires de Nuremberg, Constantinople et Pise (Lat > 58 degrés)
            If RécupLat * JP_RDD <= 58 Then
                ' Up to 58 degrees of latitude, each of the 13 temporal lines is a single straight
                ' segment. It runs from the start of column 0 to the end of column 1.
                For i = 0 To 12
                    Dx = HTempo(i, 0).x1 : Dy = HTempo(i, 0).y1 : FX = HTempo(i, 1).x2 : FY = HTempo(i, 1).y2
                    Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                    FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                    Dim ObluePY As New PointF()
                    Dim bluePY As New PointF()
                    ObluePY.X = Dx : ObluePY.Y = Dy : bluePY.X = FX : bluePY.Y = FY
                    g.DrawLine(pbOrange, ObluePY, bluePY)
                Next i
                '********************************************************************
                For i = 0 To 12
                    Dx = HTempo(i, 1).Nx : Dy = HTempo(i, 1).Ny
                    Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                    'attention: dessine une seule fois les heures temporaires dans ce passage puisque step SOit=1
                    g.DrawString(HTempo(i, 0).NH, New Font("Arial", 8), Brushes.Orange, New PointF(Dx, Dy))
                Next i
            End If   'fin des cadrans horaires pour Constantinople, Padoue et Pise
            'si RécupLat dessine les heures temporaires Cadran normal
            If RécupLat * JP_RDD > 58 Then
                If flagMatinSoir = False Then   'dessine d'abord le matin
                    For i = 0 To 12
                        For j = 1 To 188 Step 1  'dessine d'abord le matin
                            ' In Visual Basic, a String compared with = Nothing is also True for
                            ' an empty string. So the morning polyline stops at the first column
                            ' whose NH is either Nothing or "", and the segments after it are not
                            ' drawn.
                            If HTempo(i, j).NH = Nothing Then Exit For
                            Dx = HTempo(i, j - 1).x1 : Dy = HTempo(i, j - 1).y1 : FX = HTempo(i, j).x1 : FY = HTempo(i, j).y1
                            Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                            FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                            Dim ObluePY1v As New PointF()
                            Dim bluePY1v As New PointF()
                            ObluePY1v.X = Dx : ObluePY1v.Y = Dy : bluePY1v.X = FX : bluePY1v.Y = FY
                            g.DrawLine(pbOrange, ObluePY1v, bluePY1v)
                        Next j
                    Next i
                End If    'fin de dessiner d'abord le matin
                'dessine le soir
                If flagMatinSoir = True Then
                    For i = 0 To 12
                        ' The evening pass starts from column 1 and joins j to j + 1. j stops at
                        ' 187 so that j + 1 never goes past column 188.
                        For j = 1 To 187 Step 1
                            If HTempo(i, j).NH <> Nothing Then    'attention !!!!!!
                                Dx = HTempo(i, j).x1 : Dy = HTempo(i, j).y1 : FX = HTempo(i, j + 1).x1 : FY = HTempo(i, j + 1).y1  ' dessine d'abord le soir
                                Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                                FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                                Dim PtDébut As New PointF()
                                Dim PtFin As New PointF()
                                PtDébut.X = Dx : PtDébut.Y = Dy : PtFin.X = FX : PtFin.Y = FY
                                g.DrawLine(pbOrange, PtDébut, PtFin)
                            End If
                        Next j
                    Next i
                End If    ' dessine le soir
                ' This repeats the evening pass exactly. When flagMatinSoir is also True, the same
                ' segments are stroked twice in the same orange pen.
                If flagSeptentrional = True Or flagAustral = True Then
                    For i = 0 To 12
                        For j = 1 To 187 Step 1
                            If HTempo(i, j).NH <> Nothing Then    'attention !!!!!!
                                Dx = HTempo(i, j).x1 : Dy = HTempo(i, j).y1 : FX = HTempo(i, j + 1).x1 : FY = HTempo(i, j + 1).y1  ' dessine d'abord le soir
                                Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                                FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                                Dim PtDébut As New PointF()
                                Dim PtFin As New PointF()
                                PtDébut.X = Dx : PtDébut.Y = Dy : PtFin.X = FX : PtFin.Y = FY
                                g.DrawLine(pbOrange, PtDébut, PtFin)
                            End If
                        Next j
                    Next i
                End If    ' fin de Septentrional me donne aussi les lignes Australes
                '*******************************************************************************************************************
                For i = 0 To 12
                    ' Column 188 supplies one label per temporal line. That label is always drawn,
                    ' even if its NH is empty.
                    Dx = HTempo(i, 188).Nx : Dy = HTempo(i, 188).Ny
                    Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                    'attention: dessine une seule fois les heures temporaires dans ce passage puisque step SOit=1
                    g.DrawString(HTempo(i, 188).NH, New Font("Arial", 8), Brushes.Orange, New PointF(Dx, Dy))
                    For j = 1 To 187 Step 1
                        ' A label is drawn at the last filled column of each run (NH set, next NH
                        ' empty), in addition to the one at column 188. So a line broken into
                        ' several runs gets one label per run.
                        If HTempo(i, j).NH <> Nothing And HTempo(i, j + 1).NH = Nothing Then
                            Dx = HTempo(i, j).Nx : Dy = HTempo(i, j).Ny 'attention: dessine une seule fois les heures temporaires dans ce passage puisque step SOit=1
                            Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                            g.DrawString(HTempo(i, j).NH, New Font("Arial", 8), Brushes.Orange, New PointF(Dx, Dy))
                        End If
                    Next j
                Next i
            End If   'dessine les lignes 

        End If   'fin de si Temporaires
        '*************************************************************************************************************************************
        'Dessine les heures Babyloniennes sous forme de lignes
        If flagHeuresBabyloniques = True Then   'cochée
            For i = 0 To 25
                Dx = HBabylo(i, 0).x1 : Dy = HBabylo(i, 0).y1 : FX = HBabylo(i, 1).x2 : FY = HBabylo(i, 1).y2
                Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                Dim ObluePYBAb As New PointF()
                Dim bluePYBab As New PointF()
                ObluePYBAb.X = Dx : ObluePYBAb.Y = Dy : bluePYBab.X = FX : bluePYBab.Y = FY
                ' The Babylonian lines use a turquoise pen to match their Brushes.Turquoise
                ' labels. The Italian lines likewise use magenta for both lines and labels.
                g.DrawLine(pbEcliptiqueSud, ObluePYBAb, bluePYBab)
            Next i
            '********************************************************************
            For i = 0 To 24
                Dx = HBabylo(i, 0).Nx : Dy = HBabylo(i, 0).Ny
                Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                'attention: dessine une seule fois les heures Babyloniennes dans ce passage puisque step SOit=1
                g.DrawString(HBabylo(i, 0).NH, New Font("Arial", 8), Brushes.Turquoise, New PointF(Dx, Dy))
            Next i
        End If   'fin de si cochée Babylo

        '*************************************************************************************************************************************
        'Dessine les heures Italiques sous forme de lignes
        If flagHeuresItaliques = True Then   'cochée
            For i = 0 To 25
                Dx = HItaliq(i, 0).x1 : Dy = HItaliq(i, 0).y1 : FX = HItaliq(i, 1).x2 : FY = HItaliq(i, 1).y2
                Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                Dim ObluePYItali As New PointF()
                Dim bluePYItali As New PointF()
                ObluePYItali.X = Dx : ObluePYItali.Y = Dy : bluePYItali.X = FX : bluePYItali.Y = FY
                g.DrawLine(pbEclipFaible, ObluePYItali, bluePYItali)
            Next i
            '********************************************************************
            For i = 0 To 24
                Dx = HItaliq(i, 0).Nx : Dy = HItaliq(i, 0).Ny
                Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                'attention: dessine une seule fois les heures Italiques dans ce passage puisque step SOit=1
                g.DrawString(HItaliq(i, 0).NH, New Font("Arial", 8), Brushes.Magenta, New PointF(Dx, Dy))
            Next i
        End If   'fin de si cochée Italique
        Chaine = "0/00"
        tt = Len(Chaine)
        'si flagFocusLégal = True fait ça
        If flagFocusLégal = True Then
            ' With neither seasonal flag set, both the winter/spring and summer/autumn sets are
            ' drawn, each with its labels. GoTo ExitLégal then skips the two seasonal blocks. With
            ' exactly one flag set, only that set is drawn. With both set, both are drawn, and the
            ' second heading at row HLigne * 4 prints over the first.
            If flagLégalHiverPrintemps = False And flagLégalEtéAutomne = False Then
                'dessine les lignes légales Sans License Hiver et Printemps
                For i = 1 To upLgHP - 1
                    ' A segment is skipped when either end has Y = 0, which breaks the curve at
                    ' that point. Index 0 is never read, and i + 1 reaches upLgHP. Each segment
                    ' takes its colour from its starting point.
                    If LgHP(i).Y = 0 Or LgHP(i + 1).Y = 0 Then GoTo FinligneHP
                    R = LgHP(i).R : V = LgHP(i).V : B = LgHP(i).B
                    ' Color.FromArgb throws an ArgumentException if R, V or B lies outside 0..255,
                    ' so the table must hold byte-range values.
                    Dim PCHPH As New Pen(Color.FromArgb(R, V, B), 3)
                    Dx = LgHP(i).X : Dy = LgHP(i).Y : FX = LgHP(i + 1).X : FY = LgHP(i + 1).Y
                    Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                    FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                    Dim ObluePY3 As New PointF()
                    Dim bluePY3 As New PointF()
                    ObluePY3.X = Dx : ObluePY3.Y = Dy : bluePY3.X = FX : bluePY3.Y = FY
                    g.DrawLine(PCHPH, ObluePY3, bluePY3)
FinligneHP:     Next i
                '*************************************************************'*************************************************************
                'dessine les lignes Légales Sans License Eté et Automne
                For i = 1 To upLgEA - 1
                    If lgEA(i).Y = 0 Or lgEA(i + 1).Y = 0 Then GoTo FinligneEA
                    R = lgEA(i).R : V = lgEA(i).V : B = lgEA(i).B
                    Dim PCEAH As New Pen(Color.FromArgb(R, V, B), 3)
                    Dx = lgEA(i).X : Dy = lgEA(i).Y : FX = lgEA(i + 1).X : FY = lgEA(i + 1).Y
                    Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                    FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                    Dim ObluePY3EA As New PointF()
                    Dim bluePY3EA As New PointF()
                    ObluePY3EA.X = Dx : ObluePY3EA.Y = Dy : bluePY3EA.X = FX : bluePY3EA.Y = FY
                    g.DrawLine(PCEAH, ObluePY3EA, bluePY3EA)
FinligneEA:     Next i
                '******************************************************************************************************************
                'dessine les chaines de carateres Légales Sans License sur leur trace
                For i = 1 To 6
                    FX = DCHlegHP(i).X : FY = DCHlegHP(i).Y
                    FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                    If DCHlegHP(i).mp = 1 Then g.DrawString(DCHlegHP(i).D, New Font("Arial", 8), Brushes.Black, New PointF(FX, FY))
                    ' tt is 4, the length of "0/00". A label with mp = 2 is shifted 40 units left
                    ' so that it sits on the other side of its point. A label with mp = 1 starts
                    ' at the point. For any other mp no text is drawn, but the marker circle below
                    ' is still drawn.
                    If DCHlegHP(i).mp = 2 Then g.DrawString(DCHlegHP(i).D, New Font("Arial", 8), Brushes.Black, New PointF(FX - tt * 10, FY))
                    Dx = DCHlegHP(i).X : Dy = DCHlegHP(i).Y : Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                    Dim DiamCercleg As Single
                    DiamCercleg = 4
                    ' The 4-unit circle has its top-left corner at the label point, so it sits
                    ' below and to the right of the point rather than centred on it, unlike the
                    ' date circles.
                    g.DrawEllipse(pbBlack2, New System.Drawing.RectangleF(Dx, Dy, DiamCercleg, DiamCercleg))
                Next i ' fin de dessiner chaines légales
                For i = 1 To 6
                    FX = DCHlegEA(i).X : FY = DCHlegEA(i).Y
                    FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                    If DCHlegEA(i).mp = 1 Then g.DrawString(DCHlegEA(i).D, New Font("Arial", 8), Brushes.Black, New PointF(FX, FY))
                    If DCHlegEA(i).mp = 2 Then g.DrawString(DCHlegEA(i).D, New Font("Arial", 8), Brushes.Black, New PointF(FX - tt * 10, FY))
                    Dx = DCHlegEA(i).X : Dy = DCHlegEA(i).Y : Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                    Dim DiamCercleg As Single
                    DiamCercleg = 4
                    g.DrawEllipse(pbBlack2, New System.Drawing.RectangleF(Dx, Dy, DiamCercleg, DiamCercleg))
                Next i ' fin de dessiner chaines légales
                If Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                    g.DrawString("Heure en Temps Universel:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, HLigne * 2, HLigne * 4)
                End If
                If Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                    g.DrawString("Heure moyenne locale:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, HLigne * 2, HLigne * 4)
                End If
                If Abs(Longitude) > 0.17453292519943278 Then
                    g.DrawString("Heure moyenne locale:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, HLigne * 2, HLigne * 4)
                End If

                GoTo ExitLégal
            End If
            '****************************************************************************************************************
            'dessine les lignes légales Hiver et Printemps
            If flagLégalHiverPrintemps = True Then
                For i = 1 To upLgHP - 1
                    If LgHP(i).Y = 0 Or LgHP(i + 1).Y = 0 Then GoTo FinligneHPS
                    R = LgHP(i).R : V = LgHP(i).V : B = LgHP(i).B
                    Dim PlgHP As New Pen(Color.FromArgb(R, V, B), 3)
                    Dx = LgHP(i).X : Dy = LgHP(i).Y : FX = LgHP(i + 1).X : FY = LgHP(i + 1).Y
                    Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                    FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                    Dim PlgHPde As New PointF()
                    Dim PlgHParr As New PointF()
                    PlgHPde.X = Dx : PlgHPde.Y = Dy : PlgHParr.X = FX : PlgHParr.Y = FY
                    g.DrawLine(PlgHP, PlgHPde, PlgHParr)
FinligneHPS:     Next i
                '******************************************************************************************************************
                'dessine les chaines de carateres Légales HP
                For i = 1 To 6
                    FX = DCHlegHP(i).X : FY = DCHlegHP(i).Y
                    FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                    'attention: dessine une seule fois les chaines légales dans ce passage puisque step Soit=1
                    g.DrawString(DCHlegHP(i).D, New Font("Arial", 8), Brushes.Black, New PointF(FX, FY))
                    'un cercle noir au point de chaque chaine
                    Dx = DCHlegHP(i).X : Dy = DCHlegHP(i).Y : Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                    Dim DiamCercleg As Single
                    DiamCercleg = 4
                    g.DrawEllipse(pbBlack2, New System.Drawing.RectangleF(Dx, Dy, DiamCercleg, DiamCercleg))
                Next i ' fin de dessiner chaines légales HP
                If Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                    g.DrawString("Hiver et printemps _ Heure en Temps Universel:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, HLigne * 2, HLigne * 4)
                End If
                If Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                    g.DrawString("Hiver et printemps _ Heure moyenne locale:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, HLigne * 2, HLigne * 4)
                End If
                If Abs(Longitude) > 0.17453292519943278 Then
                    g.DrawString("Hiver et printemps _ Heure moyenne locale:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, HLigne * 2, HLigne * 4)
                End If
            End If 'fin de flagLégalHiverPrintemps 
            '*************************************************************************************************************************************   
            'dessine les lignes légales Eté et Automne
            If flagLégalEtéAutomne = True Then
                For i = 1 To upLgEA - 1
                    If lgEA(i).Y = 0 Or lgEA(i + 1).Y = 0 Then GoTo FinligneEAS
                    R = lgEA(i).R : V = lgEA(i).V : B = lgEA(i).B
                    Dim PlgEA As New Pen(Color.FromArgb(R, V, B), 3)
                    Dx = lgEA(i).X : Dy = lgEA(i).Y : FX = lgEA(i + 1).X : FY = lgEA(i + 1).Y
                    Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                    FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                    Dim PlgEAde As New PointF()
                    Dim PlgEAarr As New PointF()
                    PlgEAde.X = Dx : PlgEAde.Y = Dy : PlgEAarr.X = FX : PlgEAarr.Y = FY
                    g.DrawLine(PlgEA, PlgEAde, PlgEAarr)
FinligneEAS:     Next i
                '******************************************************************************************************************
                'dessine les chaines de carateres Légales EA
                For i = 1 To 6
                    FX = DCHlegEA(i).X : FY = DCHlegEA(i).Y
                    FX = FX * A4 + PosX : FY = FY * (-A4) + PosY
                    'attention: dessine une seule fois les chaines légales dans ce passage puisque step Soit=1
                    g.DrawString(DCHlegEA(i).D, New Font("Arial", 8), Brushes.Black, New PointF(FX, FY))
                    'un cercle noir au point de chaque chaine
                    Dx = DCHlegEA(i).X : Dy = DCHlegEA(i).Y : Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                    Dim DiamCercleg As Single
                    DiamCercleg = 4
                    g.DrawEllipse(pbBlack2, New System.Drawing.RectangleF(Dx, Dy, DiamCercleg, DiamCercleg))
                Next i ' fin de dessiner chaines légales EA
                If Abs(Longitude) <= 0.17453292519943278 And Longitude <> 0 Then
                    g.DrawString("Eté et automne _ Heure en Temps Universel:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, HLigne * 2, HLigne * 4)
                End If
                If Abs(Longitude) <= 0.17453292519943278 And Longitude = 0 Then
                    g.DrawString("Eté et automne _ Heure moyenne locale:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, HLigne * 2, HLigne * 4)
                End If
                If Abs(Longitude) > 0.17453292519943278 Then
                    g.DrawString("Eté et automne _ Heure moyenne locale:  " & HLégaleDemandée, New Font("Arial", 8), Brushes.DodgerBlue, HLigne * 2, HLigne * 4)
                End If
            End If 'flagLégalEtéAutomne
        End If 'fin de FocusLégal
ExitLégal:


        '*******************************************************dessine les anniversaires
        If flagAnniversaireOK = True And FlagEffacerAnniversaire = False Then
            For i = 0 To upDCAni
                ' A row whose column 0 has R = 0 is skipped. Otherwise the centre comes from
                ' column 1 and the size from column 0.
                If DCAni(i, 0).R = 0.0 Then Continue For
                Dx = DCAni(i, 1).Xo : Dy = DCAni(i, 1).Yo
                Dx = Dx * A4 + PosX : Dy = Dy * (-A4) + PosY
                '*******************************************
                RayonX = DCAni(i, 0).Ro : Rayony = DCAni(i, 0).Ro
                If RayonX = 8.0! Then RayonCercle = RayonX : Dx = Dx - 4 : Dy = Dy - 4
                If RayonX = 12.0! Then RayonCercle = RayonX : Dx = Dx - 6 : Dy = Dy - 6
                If RayonX = 16.0! Then RayonCercle = RayonX : Dx = Dx - 8 : Dy = Dy - 8
                '********************************************
                Dim RectangleAni As New System.Drawing.Rectangle(Dx, Dy, RayonCercle, RayonCercle)
                g.DrawRectangle(pbEcliptiqueNord, RectangleAni)
            Next i
        End If
        ' ev.HasMorePages is left at its default False, so the document prints as a single page.
        ' Focus returns to the picture box and the form comes back in front after printing.
        picFocus.Focus()
        Me.BringToFront()
    End Sub


End Class
