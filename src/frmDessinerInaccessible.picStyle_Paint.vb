' Paints a labelled construction drawing of the style on picStyle in one of three layouts
' (conical, truncated, wide), each selected by its own form-level flag. The flags are tested
' independently, so if more than one is set the layouts are drawn on top of each other. Every
' shape and number comes from the shared StStSt array: line entries use both ends (x1, y1)-(x2,
' y2), while label entries use x1/y1 as the anchor and x2 as the value printed. Model coordinates
' become pixels through dx, dy, Coef and Ybi, so all of these must be set before picStyle
' repaints. After drawing, the handler titles and centres lblCadranType, enables the print menu
' and disposes the GDI objects it created.
Imports System.IO.Ports

Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Math
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

#Region "Variables"
    '====================================================

#End Region

    ''' <summary>
    ''' Runs on every repaint, so it rebuilds its pens, font and string format each time and
    ''' releases them at the end. It only reads StStSt and the scaling fields and never writes them;
    ''' its side effects are on lblCadranType and mnuImprimeEpure.
    ''' </summary>
    Private Sub picStyle_Paint(sender As Object, e As PaintEventArgs) Handles picStyle.Paint
        Dim g As Graphics = e.Graphics
        ' Arial 9 is used for almost every label; policeArial8 and policeArial10 are shared fonts
        ' owned elsewhere and are not disposed here.
        Dim FontTexte As New Font("Arial", 9)
        Dim H As Single
        ' H is one line height of policeArial8 in the units of g. It is used only in the
        ' wide-style branch, as the unit for vertical label offsets and for the Echancrure shift.
        H = policeArial8.GetHeight(g)
        Dim TextX As Single
        Dim textY As Single
        Dim PenRouge As New Pen(Color.Red, 3)
        Dim PenBlanc As New Pen(Color.White, 1)
        Dim PenCyan As New Pen(Color.Cyan, 1)
        Dim PenJaune As New Pen(Color.Yellow, 1)

        ' DirectionVertical rotates the text to run downward, for labels laid along vertical
        ' edges. Callers pair it with an upward shift of 3 pixels per character of a fixed
        ' template string, so the rotated text starts above its anchor.
        Dim StFormat As New StringFormat With {
            .FormatFlags = StringFormatFlags.DirectionVertical
    }
        '===================================
        '              Style conique
        '-----------------------------------
        If flagStyleConique = True Then

            '--------------------- Table et Style droit
            For i = 0 To 3
                ' Model to pixel: X = dx + x*Coef, Y = Ybi - (dy + y*Coef), so larger model y goes
                ' up the screen. Example: dx=10, Coef=5, x=4 gives X=30; Ybi=400, dy=20, y=6 gives
                ' Y=400-50=350. The conical branch reads entries 0 to 43, so StStSt must reach at
                ' least index 43.
                Dim P3 As New PointF(dx + StStSt(i).x1 * Coef, Ybi - (dy + StStSt(i).y1 * Coef))
                Dim P4 As New PointF(dx + StStSt(i).x2 * Coef, Ybi - (dy + StStSt(i).y2 * Coef))
                g.DrawLine(PenRouge, P3, P4)
            Next

            '--------------------- Ombre base
            For i = 4 To 21
                ' Same mapping as above; only the pen differs between index ranges. A segment's
                ' colour is therefore set by where it sits in StStSt, not by any field of the
                ' entry.
                Dim P3 As New PointF(dx + StStSt(i).x1 * Coef, Ybi - (dy + StStSt(i).y1 * Coef))
                Dim P4 As New PointF(dx + StStSt(i).x2 * Coef, Ybi - (dy + StStSt(i).y2 * Coef))
                g.DrawLine(PenBlanc, P3, P4)
            Next

            '---------------------- Ombre au st
            For i = 22 To 30
                Dim P3 As New PointF(dx + StStSt(i).x1 * Coef, Ybi - (dy + StStSt(i).y1 * Coef))
                Dim P4 As New PointF(dx + StStSt(i).x2 * Coef, Ybi - (dy + StStSt(i).y2 * Coef))
                g.DrawLine(PenCyan, P3, P4)
            Next

            '--------------- Ombre décalée du jour
            For i = 31 To 34
                ' Ranges 31-34, 35-38 and 39-43 all use the yellow pen, so they render identically
                ' and differ only in grouping.
                Dim P3 As New PointF(dx + StStSt(i).x1 * Coef, Ybi - (dy + StStSt(i).y1 * Coef))
                Dim P4 As New PointF(dx + StStSt(i).x2 * Coef, Ybi - (dy + StStSt(i).y2 * Coef))
                g.DrawLine(PenJaune, P3, P4)
            Next
            '----------------- Hypoténuse jaune
            For i = 35 To 38
                Dim P3 As New PointF(dx + StStSt(i).x1 * Coef, Ybi - (dy + StStSt(i).y1 * Coef))
                Dim P4 As New PointF(dx + StStSt(i).x2 * Coef, Ybi - (dy + StStSt(i).y2 * Coef))
                g.DrawLine(PenJaune, P3, P4)
            Next
            '----------------- Style droit jaune
            For i = 39 To 43
                Dim P3 As New PointF(dx + StStSt(i).x1 * Coef, Ybi - (dy + StStSt(i).y1 * Coef))
                Dim P4 As New PointF(dx + StStSt(i).x2 * Coef, Ybi - (dy + StStSt(i).y2 * Coef))
                g.DrawLine(PenJaune, P3, P4)
            Next

            '---------------------- Textes Table
            TextX = dx + 15 * Coef
            textY = Ybi - (dy + 16 * Coef)
            g.DrawString("Table", FontTexte, Brushes.Red, TextX, textY)

            Dim ModèleStyleDroit As String = "Hauteur du style droit = 0.0000"
            ' The template is 31 characters long, so the vertical label below starts 31*3 = 93
            ' pixels above its anchor. The template length, not the actual formatted text, drives
            ' the shift.
            Dim LgStyleDroit = Len(ModèleStyleDroit)
            TextX = dx + 68 * Coef
            textY = Ybi - (dy + 58 * Coef)
            g.DrawString("Hauteur du style droit = " + Format(StyleDroitinac, "0.0000"), FontTexte, Brushes.Cyan, TextX, textY - LgStyleDroit * 3, StFormat)

            TextX = dx + 7 * Coef
            textY = Ybi - (dy + 24 * Coef)
            g.DrawString("Avec un compas à pointe sèche centré sur le point SD,", FontTexte, Brushes.Yellow, TextX, textY)

            ' Each following instruction line lowers the model y by 1.5, so pixel spacing scales
            ' with Coef; for example, Coef = 5 gives 7.5 pixels between lines.
            textY = Ybi - (dy + (24 - 1.5) * Coef)
            g.DrawString("faire une gravure légère sur la table pour l'ajustement", FontTexte, Brushes.Yellow, TextX, textY)
            textY = Ybi - (dy + (24 - 3) * Coef)
            g.DrawString("du STYLE DROIT après perçage.", FontTexte, Brushes.Yellow, TextX, textY)
            textY = Ybi - (dy + (24 - 4.5) * Coef)
            g.DrawString("Diamètre gravure = diamètre style + 1mm.", FontTexte, Brushes.Yellow, TextX, textY)

            ' The second note block starts at model y 12-4.5 = 7.5 and steps down by 1.5 like the
            ' first.
            TextX = dx + 11 * Coef
            textY = Ybi - (dy + (12 - 4.5) * Coef)
            g.DrawString("Perçage de la table = diamètre du style + 1mm", FontTexte, Brushes.Yellow, TextX, textY)
            textY = Ybi - (dy + (12 - 6) * Coef)
            g.DrawString("pour ajustement.", FontTexte, Brushes.Yellow, TextX, textY)

        End If

        '===================================
        '           Style tronqué
        '-----------------------------------
        If flagStyleTronqué = True Then
            '-------------------------- Table et style droit
            Dim PT1 As New PointF(dx + StStSt(0).x1 * Coef, Ybi - (dy - 3 + StStSt(0).y1 * Coef))  'Horizontal table
            ' Using dy - 3 inside the mapping gives Ybi - (dy - 3 + y*Coef), which is the normal Y
            ' plus 3. The table line is therefore drawn 3 pixels lower than the other segments.
            Dim PT2 As New PointF(dx + StStSt(0).x2 * Coef, Ybi - (dy - 3 + StStSt(0).y2 * Coef))
            g.DrawLine(PenRouge, PT1, PT2)

            ' In this layout entries 1-4 are lines, while entries 5 to 9 are label anchors whose
            ' x2 holds the number to print.
            For i = 1 To 4
                Dim P3 As New PointF(dx + StStSt(i).x1 * Coef, Ybi - (dy + StStSt(i).y1 * Coef))
                Dim P4 As New PointF(dx + StStSt(i).x2 * Coef, Ybi - (dy + StStSt(i).y2 * Coef))
                g.DrawLine(PenBlanc, P3, P4)
            Next
            TextX = (dx + StStSt(5).x1 * Coef)
            textY = Ybi - (dy + StStSt(5).y1 * Coef)
            ' The +5 drops the Table label 5 pixels below its anchor.
            g.DrawString("Table", FontTexte, Brushes.Red, TextX, textY + 5)

            ' Northern hemisphere: entry 6's value is labelled "Côté nord" unless flagMatinSoir is
            ' set, in which case it is labelled "Côté sud"; the southern branch swaps the two.
            ' Each branch then moves the anchor to entry 7 for the Style droit label that follows.
            If (FlagHemiNord = True) Then
                TextX = dx + StStSt(6).x1 * Coef + 5
                textY = Ybi - (dy + StStSt(6).y1 * Coef)
                Dim ModèleNord As String = "Côté nord = 0.0000"
                ' "Côté nord = 0.0000" is 18 characters, giving a 54-pixel upward shift; the
                ' 17-character sud template gives 51.
                Dim LgNord = Len(ModèleNord)
                If (flagMatinSoir = False) Then g.DrawString("Côté nord = " + Format(StStSt(6).x2, "0.0000"), FontTexte, Brushes.White, TextX, textY - LgNord * 3, StFormat)
                Dim ModèleSud As String = "Côté sud = 0.0000"
                Dim LgSud = Len(ModèleSud)
                If (flagMatinSoir = True) Then g.DrawString("Côté sud = " + Format(StStSt(6).x2, "0.0000"), FontTexte, Brushes.White, TextX, textY - LgSud * 3, StFormat)
                TextX = dx + StStSt(7).x1 * Coef + 5
                textY = Ybi - (dy + StStSt(7).y1 * Coef)
            End If
            ' If neither hemisphere flag is set, TextX/textY still hold the Table anchor from
            ' entry 5 (without the +5), and the Style droit label is drawn there.
            If (FlagHemiSud = True) Then
                TextX = dx + StStSt(6).x1 * Coef + 5
                textY = Ybi - (dy + StStSt(6).y1 * Coef)
                Dim ModèleSud As String = "Côté sud = 0.0000"
                Dim LgSud = Len(ModèleSud)
                If (flagMatinSoir = False) Then g.DrawString("Côté sud = " + Format(StStSt(6).x2, "0.0000"), FontTexte, Brushes.White, TextX, textY - LgSud * 3, StFormat)
                Dim ModèleNord As String = "Côté nord = 0.0000"
                Dim LgNord = Len(ModèleNord)
                If (flagMatinSoir = True) Then g.DrawString("Côté nord = " + Format(StStSt(6).x2, "0.0000"), FontTexte, Brushes.White, TextX, textY - LgNord * 3, StFormat)
                TextX = dx + StStSt(7).x1 * Coef + 5
                textY = Ybi - (dy + StStSt(7).y1 * Coef)
            End If

            Dim ModèleStyleDroit As String = "Style droit = 0.0000"
            Dim LgStyleDroit = Len(ModèleStyleDroit)
            ' The 20-character template lifts this vertical label by 60 pixels.
            g.DrawString("Style droit = " + Format(StStSt(7).x2, "0.0000"), FontTexte, Brushes.White, TextX, textY - LgStyleDroit * 3, StFormat)

            TextX = dx + StStSt(8).x1 * Coef + 5
            ' Subtracting 5 inside the parentheses moves the text 5 pixels down, not up.
            textY = Ybi - (dy + StStSt(8).y1 * Coef - 5)
            Dim ModèleStyle As String = "Style = 0.0000"
            Dim LgStyle = Len(ModèleStyle)
            ' This label is horizontal, so the template length (14 characters) shifts it 42 pixels
            ' left instead of up.
            g.DrawString("Style = " + Format(StStSt(8).x2, "0.0000"), FontTexte, Brushes.White, TextX - LgStyle * 3, textY)

            TextX = dx + StStSt(9).x1 * Coef
            Dim ModèleSousStylaire As String = "Sous stylaire = 0.0000"
            Dim LgSousStylaire = Len(ModèleSousStylaire)
            ' The +17 inside the parentheses raises the text 17 pixels, and the 22-character
            ' template moves it 66 pixels left.
            textY = Ybi - (dy + StStSt(9).y1 * Coef + 17)
            g.DrawString("Sous stylaire = " + Format(StStSt(9).x2, "0.0000"), FontTexte, Brushes.White, TextX - LgSousStylaire * 3, textY)


            ' This pen is local to the branch and is disposed as soon as the cross is drawn.
            Dim PenJNeClair As New Pen(Color.Yellow, 2)
            '-------------------------- Dessin position SD
            Dim XX As Single = StStSt(3).x2
            Dim YY As Single = StStSt(3).y2
            ' The cross is centred on the end point of entry 3, with arms reaching 12 pixels each
            ' way, so it is 24 pixels across.
            Dim CroixN1 As New PointF(dx + XX * Coef - 12, Ybi - (dy + YY * Coef))  'Croix1 = pointe centre N sur style droit
            Dim CroixN2 As New PointF(dx + XX * Coef + 12, Ybi - (dy + YY * Coef))  'Croix2 = pointe centre N sur style droit
            Dim CroixV1 As New PointF(dx + XX * Coef, Ybi - (dy + YY * Coef) - 12) 'Croix1 = pointe centre vertical sur style
            Dim CroixV2 As New PointF(dx + XX * Coef, Ybi - (dy + YY * Coef) + 12) 'Croix2 = pointe centre vertical pour style droit
            g.DrawLine(PenJNeClair, CroixN1, CroixN2)
            g.DrawLine(PenJNeClair, CroixV1, CroixV2)
            PenJNeClair.Dispose()
            '-------------------------------------------------
            'Ajouter texte SD en blanc
            g.DrawString("SD", policeArial10, Brushes.White, New PointF(dx + XX * Coef, Ybi + 3 - (dy + YY * Coef)))
        End If

        '===================================
        '       Style de grande largeur
        '-----------------------------------
        If flagStyleGrandeLargeur = True Then
            '-------------------------- Table et style droit
            Dim PT1 As New PointF(dx + StStSt(0).x1 * Coef, Ybi - (dy - 2 + StStSt(0).y1 * Coef))  'Horizontal table
            ' Here dy - 2 lowers the table line by 2 pixels.
            Dim PT2 As New PointF(dx + StStSt(0).x2 * Coef, Ybi - (dy - 2 + StStSt(0).y2 * Coef))
            g.DrawLine(PenRouge, PT1, PT2)

            For i = 1 To 4
                Dim P3 As New PointF(dx + StStSt(i).x1 * Coef, Ybi - (dy + StStSt(i).y1 * Coef))
                Dim P4 As New PointF(dx + StStSt(i).x2 * Coef, Ybi - (dy + StStSt(i).y2 * Coef))
                g.DrawLine(PenBlanc, P3, P4)
            Next
            ' Entry 6 is drawn as a yellow line; its start point is also where the SD cross is
            ' centred further down.
            Dim PD1 As New PointF(dx + StStSt(6).x1 * Coef, Ybi - (dy + StStSt(6).y1 * Coef))
            Dim PD2 As New PointF(dx + StStSt(6).x2 * Coef, Ybi - (dy + StStSt(6).y2 * Coef))
            g.DrawLine(PenJaune, PD1, PD2)

            'Ajoute texte Table
            TextX = (dx + StStSt(5).x1 * Coef)
            textY = Ybi - (dy + StStSt(5).y1 * Coef)
            g.DrawString("Table", FontTexte, Brushes.Red, TextX, textY + 5)

            ' Entries 7 and 8 both get labels. Entry 7 is "nord" and entry 8 is "sud" when the
            ' hemisphere is north without flagMatinSoir, or south with it; the other two
            ' combinations swap them.
            If (FlagHemiNord = True) Then
                If flagMatinSoir = False Then
                    TextX = dx + StStSt(7).x1 * Coef + 5
                    textY = Ybi - (dy + StStSt(7).y1 * Coef)
                    Dim ModèleNord As String = "Côté nord = 0.0000"
                    Dim LgNord = Len(ModèleNord)
                    g.DrawString("Côté nord = " + Format(StStSt(7).x2, "0.0000"), FontTexte, Brushes.White, TextX, textY - LgNord * 3, StFormat)

                    TextX = dx + StStSt(8).x1 * Coef + 5
                    textY = Ybi - (dy + StStSt(8).y1 * Coef)
                    Dim ModèleSud As String = "Côté sud = 0.0000"
                    Dim LgSud = Len(ModèleSud)
                    g.DrawString("Côté sud = " + Format(StStSt(8).x2, "0.0000"), FontTexte, Brushes.White, TextX, textY - LgSud * 3, StFormat)
                End If
                If (flagMatinSoir = True) Then
                    TextX = dx + StStSt(7).x1 * Coef + 5
                    textY = Ybi - (dy + StStSt(7).y1 * Coef)
                    Dim ModèleSud As String = "Côté sud = 0.0000"
                    Dim LgSud = Len(ModèleSud)
                    g.DrawString("Côté sud = " + Format(StStSt(7).x2, "0.0000"), FontTexte, Brushes.White, TextX, textY - LgSud * 3, StFormat)

                    TextX = dx + StStSt(8).x1 * Coef + 5
                    textY = Ybi - (dy + StStSt(8).y1 * Coef)
                    Dim ModèleNord As String = "Côté nord = 0.0000"
                    Dim LgNord = Len(ModèleNord)
                    g.DrawString("Côté nord = " + Format(StStSt(8).x2, "0.0000"), FontTexte, Brushes.White, TextX, textY - LgNord * 3, StFormat)
                End If

            End If
            If (FlagHemiSud = True) Then
                If flagMatinSoir = False Then
                    TextX = dx + StStSt(7).x1 * Coef + 5
                    textY = Ybi - (dy + StStSt(7).y1 * Coef)
                    Dim ModèleSud As String = "Côté sud = 0.0000"
                    Dim LgSud = Len(ModèleSud)
                    g.DrawString("Côté sud = " + Format(StStSt(7).x2, "0.0000"), FontTexte, Brushes.White, TextX, textY - LgSud * 3, StFormat)

                    TextX = dx + StStSt(8).x1 * Coef + 5
                    textY = Ybi - (dy + StStSt(8).y1 * Coef)
                    Dim ModèleNord As String = "Côté nord = 0.0000"
                    Dim LgNord = Len(ModèleNord)
                    g.DrawString("Côté nord = " + Format(StStSt(8).x2, "0.0000"), FontTexte, Brushes.White, TextX, textY - LgNord * 3, StFormat)
                End If
                If (flagMatinSoir = True) Then
                    TextX = dx + StStSt(7).x1 * Coef + 5
                    textY = Ybi - (dy + StStSt(7).y1 * Coef)
                    Dim ModèleNord As String = "Côté nord = 0.0000"
                    Dim LgNord = Len(ModèleNord)
                    g.DrawString("Côté nord = " + Format(StStSt(7).x2, "0.0000"), FontTexte, Brushes.White, TextX, textY - LgNord * 3, StFormat)

                    TextX = dx + StStSt(8).x1 * Coef + 5
                    textY = Ybi - (dy + StStSt(8).y1 * Coef)
                    Dim ModèleSud As String = "Côté sud = 0.0000"
                    Dim LgSud = Len(ModèleSud)
                    g.DrawString("Côté sud = " + Format(StStSt(8).x2, "0.0000"), FontTexte, Brushes.White, TextX, textY - LgSud * 3, StFormat)
                End If

            End If

            ' The Style label is horizontal and sits 5 pixels right of and 5 pixels below its
            ' anchor.
            TextX = dx + StStSt(9).x1 * Coef + 5
            textY = Ybi - (dy + StStSt(9).y1 * Coef - 5)
            g.DrawString("Style = " + Format(StStSt(9).x2, "0.0000"), FontTexte, Brushes.White, New PointF(TextX, textY))

            TextX = dx + StStSt(10).x1 * Coef
            textY = Ybi - (dy + StStSt(10).y1 * Coef)
            Dim ModèleSousStylaire As String = "Sous stylaire = 0.0000"
            Dim LgSousStylaire = Len(ModèleSousStylaire)
            ' Shifted 66 pixels left (22 characters × 3) and raised 1.3 line heights of
            ' policeArial8.
            g.DrawString("Sous stylaire = " + Format(StStSt(10).x2, "0.0000"), FontTexte, Brushes.White, TextX - LgSousStylaire * 3, textY - H * 1.3)

            TextX = dx + StStSt(11).x1 * Coef + 5
            textY = Ybi - (dy + StStSt(11).y1 * Coef)
            ' This vertical label takes its upward shift from the Sous stylaire template length,
            ' 22*3 = 66 pixels.
            g.DrawString("Style droit = " + Format(StStSt(11).x2, "0.0000"), FontTexte, Brushes.Yellow, TextX, textY - LgSousStylaire * 3, StFormat)

            TextX = dx + StStSt(12).x1 * Coef
            textY = Ybi - (dy + StStSt(12).y1 * Coef)
            ' The six-character "0.0000" template shifts each bare value 18 pixels left. Entries
            ' 12 and 13 are raised by 3 line heights, and entries 14 and 15 are lowered by 2.
            Dim LgValeur = Len("0.0000")
            g.DrawString(Format(StStSt(12).x2, "0.0000"), FontTexte, Brushes.Yellow, New PointF(TextX - LgValeur * 3, textY - H * 3))

            TextX = dx + StStSt(13).x1 * Coef
            textY = Ybi - (dy + StStSt(13).y1 * Coef)
            LgValeur = Len("0.0000")
            g.DrawString(Format(StStSt(13).x2, "0.0000"), FontTexte, Brushes.Yellow, New PointF(TextX - LgValeur * 3, textY - H * 3))

            TextX = dx + StStSt(14).x1 * Coef
            textY = Ybi - (dy + StStSt(14).y1 * Coef)
            LgValeur = Len("0.0000")
            g.DrawString(Format(StStSt(14).x2, "0.0000"), FontTexte, Brushes.Yellow, New PointF(TextX - LgValeur * 3, textY + H * 2))

            TextX = dx + StStSt(15).x1 * Coef
            textY = Ybi - (dy + StStSt(15).y1 * Coef)
            LgValeur = Len("0.0000")
            g.DrawString(Format(StStSt(15).x2, "0.0000"), FontTexte, Brushes.Yellow, New PointF(TextX - LgValeur * 3, textY + H * 2))

            'Cercle avec segments
            For i = 16 To 19
                ' Entries 16 to 19 draw the circle as four straight white segments.
                Dim P3 As New PointF(dx + StStSt(i).x1 * Coef, Ybi - (dy + StStSt(i).y1 * Coef))
                Dim P4 As New PointF(dx + StStSt(i).x2 * Coef, Ybi - (dy + StStSt(i).y2 * Coef))
                g.DrawLine(PenBlanc, P3, P4)
            Next

            'Ajoute texte Echancrure
            TextX = dx + StStSt(20).x1 * Coef
            textY = Ybi - (dy + StStSt(20).y1 * Coef)
            ' Drawn vertically in the smaller shared font and moved 1.5 line heights left of its
            ' anchor.
            g.DrawString("Echancrure", policeArial8, Brushes.LightGreen, TextX - H * 1.5, textY, StFormat)

            Dim PenJCyan As New Pen(Color.Cyan, 2)
            '-------------------------- Dessin position SD
            Dim XX6 As Single = StStSt(6).x1
            Dim YY6 As Single = StStSt(6).y1
            ' The cyan cross is centred on the start point of entry 6, with 12-pixel arms like the
            ' truncated-style cross.
            Dim CroixN6 As New PointF(dx + XX6 * Coef - 12, Ybi - (dy + YY6 * Coef))  'Croix1 = pointe centre sur style droit
            Dim CroixN7 As New PointF(dx + XX6 * Coef + 12, Ybi - (dy + YY6 * Coef))  'Croix2 = pointe centre sur style droit
            Dim CroixV6 As New PointF(dx + XX6 * Coef, Ybi - (dy + YY6 * Coef) - 12) 'Croix1 = pointe centre vertical 
            Dim CroixV7 As New PointF(dx + XX6 * Coef, Ybi - (dy + YY6 * Coef) + 12) 'Croix2 = pointe centre vertical 
            g.DrawLine(PenJCyan, CroixN6, CroixN7)
            g.DrawLine(PenJCyan, CroixV6, CroixV7)
            PenJCyan.Dispose()
            '-------------------------------------------------
            'Ajouter texte SD en blanc
            g.DrawString("SD", policeArial10, Brushes.White, New PointF(dx + XX6 * Coef, Ybi + 3 - (dy + YY6 * Coef)))
        End If
        '===========================================

        If flagStyleConique = True Then
            ' These tests run in order, so if several flags are set the last true one (wide style)
            ' sets the title. If none is set, the label keeps its previous text but is still shown
            ' and enabled.
            lblCadranType.Text = "Style conique"
        End If
        If flagStyleTronqué = True Then
            lblCadranType.Text = "Style tronqué"
        End If
        If flagStyleGrandeLargeur = True Then
            lblCadranType.Text = "Style de grande largeur"
        End If
        ' Size is the form's size, not picStyle's, so the title is centred on the window. For
        ' example, width 800 and PreferredWidth 120 give Left = 400 - 60 = 340.
        lblCadranType.Left = CInt(Size.Width / 2) - lblCadranType.PreferredWidth / 2
        lblCadranType.ForeColor = Color.White
        lblCadranType.Enabled = True
        lblCadranType.Visible = True
        ' Printing is offered only once a drawing has been painted at least once.
        mnuImprimeEpure.Enabled = True
        ' Only objects created in this handler are disposed; the Brushes members are shared system
        ' brushes and are left alone.
        FontTexte.Dispose()
        PenRouge.Dispose()
        PenBlanc.Dispose()
        PenCyan.Dispose()
        PenJaune.Dispose()
        StFormat.Dispose()
    End Sub

End Class
