Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Text

Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form
#Region "Déclarations des variables globales"
#End Region
    ''' <summary>
    ''' Trims the 25 Babylonian lines HBabylo(j,0)-HBabylo(j,1) to a frame running from x = 0 to
    ''' LargeurCadre and from y = 0 upward. All clipped ends are placed 0.01 outside those edges. A
    ''' dropped line is marked by NH = Nothing and zeroed ends.
    ''' </summary>
    Private Sub TrimBABYLO()
        ' TRIMBABYLO Trim helix
        'déclaration des variables locales
        Dim j As Integer
        Dim alphahelix, DeltaX, DeltaY As Double


        ' This first pass runs over every line before any frame test, so every edge test in the
        ' second loop already sees zero-length lines as dropped.
        For j = 0 To 24
            ' A line whose start equals its end has zero length and is dropped.
            If (HBabylo(j, 0).x1 = HBabylo(j, 1).x2) And (HBabylo(j, 0).y1 = HBabylo(j, 1).y2) Then
                ' cas d'une hélice vide du type x=a et y=b
                HBabylo(j, 0).NH = Nothing
                HBabylo(j, 0).x1 = 0
                HBabylo(j, 0).y1 = 0
                HBabylo(j, 1).NH = Nothing
                HBabylo(j, 1).x2 = 0
                HBabylo(j, 1).y2 = 0
            End If

            ' A start exactly at the origin is read as the empty marker. A real line that starts
            ' at (0,0) is therefore dropped too.
            If (HBabylo(j, 0).x1 = 0) And (HBabylo(j, 0).y1 = 0) Then
                ' cas d'une hélice nulle : x=0 et y=0 --> origine du repère
                HBabylo(j, 0).NH = Nothing
                HBabylo(j, 0).x1 = 0
                HBabylo(j, 0).y1 = 0
                HBabylo(j, 1).NH = Nothing
                HBabylo(j, 1).x2 = 0
                HBabylo(j, 1).y2 = 0
            End If

            If (j <= 4) And (HBabylo(j, 1).x2 = 0) Then
                ' on supprime les hélices de type 1 qui dépasse du cadre
                ' en x1=0 inférieur à nb d'hélice type 1 entire, i=4
                HBabylo(j, 0).NH = Nothing
                HBabylo(j, 0).x1 = 0
                HBabylo(j, 0).y1 = 0
                HBabylo(j, 1).NH = Nothing
                HBabylo(j, 1).x2 = 0
                HBabylo(j, 1).y2 = 0
            End If
        Next j

        For j = 0 To 24
            ' The start may lie exactly on the right edge, but the end must be strictly beyond it
            ' for the line to be dropped.
            If (HBabylo(j, 0).x1 >= LargeurCadre) And (HBabylo(j, 1).x2 > LargeurCadre) Then
                ' cas d'une helice où les extrémités sont à droite du cadre
                '  on supprime les helices du type N.............§....§........§.............§....H....§
                HBabylo(j, 0).NH = Nothing
                HBabylo(j, 0).x1 = 0
                HBabylo(j, 0).y1 = 0
                HBabylo(j, 1).NH = Nothing
                HBabylo(j, 1).x2 = 0
                HBabylo(j, 1).y2 = 0
            End If


            ' The start must be more than 0.01 left of the edge, while any negative end x is
            ' enough. An end x between -0.01 and 0 with such a start still drops the line.
            If (HBabylo(j, 0).x1 < -0.01) And (HBabylo(j, 1).x2 < 0.0#) Then
                ' cas d'une hélice où les extrémités sont à gauche du cadre
                '  on supprime les helices du type N.............§....§........§.............§....H....§
                HBabylo(j, 0).NH = Nothing
                HBabylo(j, 0).x1 = 0
                HBabylo(j, 0).y1 = 0
                HBabylo(j, 1).NH = Nothing
                HBabylo(j, 1).x2 = 0
                HBabylo(j, 1).y2 = 0
            End If

            ' A line with both ends on or below y = 0 is dropped, including one lying exactly on
            ' the bottom edge.
            If (HBabylo(j, 0).y1 <= 0.0#) And (HBabylo(j, 1).y2 <= 0.0#) Then
                ' cas d'une hélice où les extrémités sont en dessous du cadre
                '  on supprime les helices du type N.............§....§........§.............§....H....§
                HBabylo(j, 0).NH = Nothing
                HBabylo(j, 0).x1 = 0
                HBabylo(j, 0).y1 = 0
                HBabylo(j, 1).NH = Nothing
                HBabylo(j, 1).x2 = 0
                HBabylo(j, 1).y2 = 0
            End If

            ' cas où il y a intersection avec le bord du cadre sur le cote droit
            '        4       1        2       3
            'helice designée à gauche    +    à droite  H(j,0)----->H(j,1)
            '
            'exemples:
            '
            '  master  --     slave    ||    >      slave  ||     <-- slave     ------> master
            '      +---> +                     +-------->                   <-------+


            If HBabylo(j, 1).x2 >= CSng(LargeurCadre + 0.01) Then
                ' 4 vers 0
                DeltaX = HBabylo(j, 0).x1 - HBabylo(j, 1).x2
                DeltaY = HBabylo(j, 0).y1 - HBabylo(j, 1).y2
                ' Tan(Atan(r)) gives back r, so this is just the slope dy/dx. Because the division
                ' is in Double, a zero DeltaX yields an infinity or NaN instead of an exception.
                alphahelix = Math.Atan(DeltaY / DeltaX)
                HBabylo(j, 1).x2 = LargeurCadre + 0.01
                ' The end is moved to LargeurCadre + 0.01 along the same line. With x1=0, y1=0,
                ' x2=12, y2=6 and LargeurCadre=10, x2 becomes 10.01 and y2 becomes 0 + 10.01*0.5 =
                ' 5.005.
                HBabylo(j, 1).y2 = HBabylo(j, 0).y1 + CSng((LargeurCadre + 0.01 - HBabylo(j, 0).x1) * Math.Tan(alphahelix))

                ' Nx and Ny are written only when an end is clipped, and each later clip rewrites
                ' them, so the last clip applied wins. A line that is never clipped keeps its
                ' earlier midpoint. For example, x1=2 and x2=10 give Nx=6.
                HBabylo(j, 0).Nx = HBabylo(j, 0).x1 + (HBabylo(j, 1).x2 - HBabylo(j, 0).x1) / 2
                'hélice de gauche
                HBabylo(j, 0).Ny = HBabylo(j, 0).y1 + (HBabylo(j, 1).y2 - HBabylo(j, 0).y1) / 2
                'hélice de gauche
            End If

            ' This runs only when the start is beyond the right edge and the end is inside. The
            ' comparison is done in Single precision.
            If (HBabylo(j, 1).x2 <= CSng(LargeurCadre)) And (HBabylo(j, 0).x1 > CSng(LargeurCadre) + 0.01) Then
                ' 3 vers1
                DeltaX = HBabylo(j, 0).x1 - HBabylo(j, 1).x2
                DeltaY = HBabylo(j, 0).y1 - HBabylo(j, 1).y2
                alphahelix = Math.Atan(DeltaY / DeltaX)
                ' The new y1 is computed from the old x1, so it must stay before x1 is overwritten
                ' on the next line. With x1=12, y1=6, x2=0, y2=0 and LargeurCadre=10, the slope is
                ' 0.5, so y1 = 6 - 1.99*0.5 = 5.005 and x1 becomes 10.01.
                HBabylo(j, 0).y1 = HBabylo(j, 0).y1 - (HBabylo(j, 0).x1 - CSng(LargeurCadre + 0.01)) * Math.Tan(alphahelix)
                HBabylo(j, 0).x1 = LargeurCadre + 0.01

                HBabylo(j, 0).Nx = HBabylo(j, 0).x1 + (HBabylo(j, 1).x2 - HBabylo(j, 0).x1) / 2
                'hélice de gauche
                HBabylo(j, 0).Ny = HBabylo(j, 0).y1 + (HBabylo(j, 1).y2 - HBabylo(j, 0).y1) / 2
                'hélice de gauche
            End If

            ' The start is clipped to the bottom edge y = -0.01.
            If HBabylo(j, 0).y1 < -0.01 Then
                ' 4 vers 2
                DeltaX = HBabylo(j, 0).x1 - HBabylo(j, 1).x2
                DeltaY = HBabylo(j, 1).y2 - HBabylo(j, 0).y1
                ' Here the angle is taken from the vertical (DeltaX/DeltaY), so the tangent gives
                ' x per unit of y. With x1=4, y1=-2, x2=0, y2=8 the tangent is 0.4, so x1 = 0 +
                ' 8.01*0.4 = 3.204 and y1 becomes -0.01.
                alphahelix = Math.Atan(DeltaX / DeltaY)
                HBabylo(j, 0).x1 = HBabylo(j, 1).x2 + CSng((HBabylo(j, 1).y2 + 0.01) * Math.Tan(alphahelix))
                HBabylo(j, 0).y1 = -0.01

                HBabylo(j, 0).Nx = HBabylo(j, 0).x1 + (HBabylo(j, 1).x2 - HBabylo(j, 0).x1) / 2
                '
                'hélice de gauche
                HBabylo(j, 0).Ny = HBabylo(j, 0).y1 + (HBabylo(j, 1).y2 - HBabylo(j, 0).y1) / 2
                '
                'hélice de gauche
            End If

            ' The end is clipped to the bottom edge. This runs after the start test, so a line
            ' crossing y = 0 twice has both ends clipped.
            If HBabylo(j, 1).y2 < -0.01 Then
                ' 4 vers 2
                DeltaX = HBabylo(j, 0).x1 - HBabylo(j, 1).x2
                DeltaY = HBabylo(j, 0).y1 - HBabylo(j, 1).y2
                ' DeltaY is y1 - y2, so the tangent is negative when the line runs down to the
                ' right. With x1=0, y1=8, x2=4, y2=-2 the tangent is -0.4, so x2 = 0 - 8.01*(-0.4)
                ' = 3.204.
                alphahelix = Math.Atan(DeltaX / DeltaY)
                HBabylo(j, 1).x2 = HBabylo(j, 0).x1 - CSng((HBabylo(j, 0).y1 + 0.01) * Math.Tan(alphahelix))
                HBabylo(j, 1).y2 = -0.01

                HBabylo(j, 0).Nx = HBabylo(j, 0).x1 + (HBabylo(j, 1).x2 - HBabylo(j, 0).x1) / 2
                'hélice de gauche
                HBabylo(j, 0).Ny = HBabylo(j, 0).y1 + (HBabylo(j, 1).y2 - HBabylo(j, 0).y1) / 2
                'hélice de gauche
            End If

            '
            If FlagHemiNord Then
                ' With FlagHemiNord only the end is clipped on the left edge.
                If HBabylo(j, 1).x2 <= -0.01 Then
                    ' 2 vers 3
                    DeltaX = HBabylo(j, 0).x1 - HBabylo(j, 1).x2
                    DeltaY = HBabylo(j, 0).y1 - HBabylo(j, 1).y2
                    alphahelix = Math.Atan(DeltaY / DeltaX)
                    HBabylo(j, 1).x2 = -0.01
                    ' The end is clipped to x = -0.01. With x1=10, y1=5, x2=-10, y2=-5 the slope
                    ' is 0.5, so y2 = 5 - 10.01*0.5 = -0.005.
                    HBabylo(j, 1).y2 = HBabylo(j, 0).y1 - CSng((HBabylo(j, 0).x1 + 0.01) * Math.Tan(alphahelix))

                    HBabylo(j, 0).Nx = HBabylo(j, 0).x1 + (HBabylo(j, 1).x2 - HBabylo(j, 0).x1) / 2
                    'hélice de gauche
                    HBabylo(j, 0).Ny = HBabylo(j, 0).y1 + (HBabylo(j, 1).y2 - HBabylo(j, 0).y1) / 2
                    'hélice de gauche
                End If
            End If


            ' FlagHemiSud blocks run after the FlagHemiNord block. If both flags are set, both
            ' sets of left-edge clips apply.
            If FlagHemiSud Then
                ' cas d'une helice dont le milieu se situe à gauche du cadre:
                '   H(j,0)____H(j,1)  |  -------
                '               -------|
                '      (master)        |   (slave)
                '  Dans ce cas exactement plus de 1 cycle
                '  soit Xfin-Xdepart > = 400 nm ou Xfin - Xdepart = LIntervalle + k 400


                If (HBabylo(j, 0).x1 < -0.01) And (HBabylo(j, 1).x2 < -0.01) Then
                    ' 2 vers 4
                    DeltaX = HBabylo(j, 0).x1 - HBabylo(j, 1).x2
                    DeltaY = HBabylo(j, 0).y1 - HBabylo(j, 1).y2
                    alphahelix = Math.Atan(DeltaY / DeltaX)
                    HBabylo(j, 0).y1 = HBabylo(j, 0).y1 - CSng((HBabylo(j, 0).x1 + 0.01) * Math.Tan(alphahelix))
                    HBabylo(j, 0).x1 = -0.01

                    HBabylo(j, 0).Nx = HBabylo(j, 0).x1 + (HBabylo(j, 1).x2 - HBabylo(j, 0).x1) / 2
                    'hélice de gauche
                    HBabylo(j, 0).Ny = HBabylo(j, 0).y1 + (HBabylo(j, 1).y2 - HBabylo(j, 0).y1) / 2
                    'hélice de gauche
                End If

                ' This runs after the block above, so a start still left of -0.01 is clipped again
                ' using the end point.
                If HBabylo(j, 0).x1 < -0.01 Then
                    ' 1 vers 3
                    DeltaX = HBabylo(j, 0).x1 - HBabylo(j, 1).x2
                    DeltaY = HBabylo(j, 0).y1 - HBabylo(j, 1).y2
                    alphahelix = Math.Atan(DeltaY / DeltaX)
                    HBabylo(j, 0).x1 = -0.01
                    ' The start is rebuilt from the end point. With x1=-10, y1=-5, x2=10, y2=5 the
                    ' slope is 0.5, so y1 = 5 - 10.01*0.5 = -0.005.
                    HBabylo(j, 0).y1 = HBabylo(j, 1).y2 - CSng((HBabylo(j, 1).x2 + 0.01) * Math.Tan(alphahelix))

                    HBabylo(j, 0).Nx = HBabylo(j, 0).x1 + (HBabylo(j, 1).x2 - HBabylo(j, 0).x1) / 2
                    'hélice de gauche
                    HBabylo(j, 0).Ny = HBabylo(j, 0).y1 + (HBabylo(j, 1).y2 - HBabylo(j, 0).y1) / 2
                    'hélice de gauche
                End If

                ' The end is clipped to x = -0.01 using the start point, like the northern case.
                If HBabylo(j, 1).x2 < -0.01 Then
                    ' 2 vers 1
                    DeltaX = HBabylo(j, 0).x1 - HBabylo(j, 1).x2
                    DeltaY = HBabylo(j, 0).y1 - HBabylo(j, 1).y2
                    alphahelix = Math.Atan(DeltaY / DeltaX)
                    HBabylo(j, 1).x2 = -0.01
                    HBabylo(j, 1).y2 = HBabylo(j, 0).y1 - CSng((HBabylo(j, 0).x1 + 0.01) * Math.Tan(alphahelix))

                    HBabylo(j, 0).Nx = HBabylo(j, 0).x1 + (HBabylo(j, 1).x2 - HBabylo(j, 0).x1) / 2
                    'hélice de gauche
                    HBabylo(j, 0).Ny = HBabylo(j, 0).y1 + (HBabylo(j, 1).y2 - HBabylo(j, 0).y1) / 2
                    'hélice de gauche
                End If

            End If ' test hemisudH


        Next j
    End Sub
    ''' <summary>
    ''' Same trimming for the 25 Italic lines HItaliq. The one difference is that with FlagHemiNord
    ''' the start can also be clipped on the left edge.
    ''' </summary>
    Private Sub TrimITALIQ()
        ' TRIMITALIQ Trim helix
        'déclaration des variables locales
        Dim j As Integer
        Dim alphahelix, DeltaX, DeltaY As Double

        For j = 0 To 24
            If (HItaliq(j, 0).x1 = HItaliq(j, 1).x2) And (HItaliq(j, 0).y1 = HItaliq(j, 1).y2) Then
                ' cas d'une hélice vide du type x=a et y=b
                HItaliq(j, 0).NH = Nothing
                HItaliq(j, 0).x1 = 0
                HItaliq(j, 0).y1 = 0
                HItaliq(j, 1).NH = Nothing
                HItaliq(j, 1).x2 = 0
                HItaliq(j, 1).y2 = 0
            End If

            If (HItaliq(j, 0).x1 = 0) And (HItaliq(j, 0).y1 = 0) Then
                ' cas d'une hélice nulle : x=0 et y=0 --> origine du repère
                HItaliq(j, 0).NH = Nothing
                HItaliq(j, 0).x1 = 0
                HItaliq(j, 0).y1 = 0
                HItaliq(j, 1).NH = Nothing
                HItaliq(j, 1).x2 = 0
                HItaliq(j, 1).y2 = 0
            End If

            If (j <= 4) And (HItaliq(j, 1).x2 = 0) Then
                ' on supprime les hélices de type 1 qui dépasse du cadre
                ' en x1=0 inférieur à nb d'hélice type 1 entire, i=4
                HItaliq(j, 0).NH = Nothing
                HItaliq(j, 0).x1 = 0
                HItaliq(j, 0).y1 = 0
                HItaliq(j, 1).NH = Nothing
                HItaliq(j, 1).x2 = 0
                HItaliq(j, 1).y2 = 0
            End If
        Next j

        For j = 0 To 24
            If (HItaliq(j, 0).x1 >= LargeurCadre) And (HItaliq(j, 1).x2 > LargeurCadre) Then
                ' cas d'une helice où les extrémités sont à droite du cadre
                '  on supprime les helices du type N.............§....§........§.............§....H....§

                HItaliq(j, 0).NH = Nothing
                HItaliq(j, 0).x1 = 0
                HItaliq(j, 0).y1 = 0
                HItaliq(j, 1).NH = Nothing
                HItaliq(j, 1).x2 = 0
                HItaliq(j, 1).y2 = 0
            End If


            If (HItaliq(j, 0).x1 < -0.01) And (HItaliq(j, 1).x2 < 0.0#) Then
                ' cas d'une hélice où les extrémités sont à gauche du cadre
                '  on supprime les helices du type N.............§....§........§.............§....H....§
                HItaliq(j, 0).NH = Nothing
                HItaliq(j, 0).x1 = 0
                HItaliq(j, 0).y1 = 0
                HItaliq(j, 1).NH = Nothing
                HItaliq(j, 1).x2 = 0
                HItaliq(j, 1).y2 = 0
            End If

            If (HItaliq(j, 0).y1 <= 0.0#) And (HItaliq(j, 1).y2 <= 0.0#) Then
                ' cas d'une hélice où les extrémités sont en dessous du cadre
                '  on supprime les helices du type N.............§....§........§.............§....H....§
                HItaliq(j, 0).NH = Nothing
                HItaliq(j, 0).x1 = 0
                HItaliq(j, 0).y1 = 0
                HItaliq(j, 1).NH = Nothing
                HItaliq(j, 1).x2 = 0
                HItaliq(j, 1).y2 = 0
            End If


            ' cas où il y a intersection avec le bord du cadre sur le cote droit
            '        4       1        2       3
            'helice designée à gauche     +    à droite  H(j,0)----->H(j,1)
            '
            'exemples:
            '
            '  master  --     slave    ||    >      slave  ||     <-- slave     ------> master
            '      +---> +                     +-------->                   <-------+


            If HItaliq(j, 1).x2 >= CSng(LargeurCadre + 0.01) Then
                ' 4 vers 0
                DeltaX = HItaliq(j, 0).x1 - HItaliq(j, 1).x2
                DeltaY = HItaliq(j, 0).y1 - HItaliq(j, 1).y2
                alphahelix = Math.Atan(DeltaY / DeltaX)
                HItaliq(j, 1).x2 = LargeurCadre + 0.01
                HItaliq(j, 1).y2 = HItaliq(j, 0).y1 + CSng((LargeurCadre + 0.01 - HItaliq(j, 0).x1) * Math.Tan(alphahelix))

                HItaliq(j, 0).Nx = HItaliq(j, 0).x1 + (HItaliq(j, 1).x2 - HItaliq(j, 0).x1) / 2
                'hélice de gauche
                HItaliq(j, 0).Ny = HItaliq(j, 0).y1 + (HItaliq(j, 1).y2 - HItaliq(j, 0).y1) / 2
                'hélice de gauche
            End If

            If (HItaliq(j, 1).x2 <= CSng(LargeurCadre)) And (HItaliq(j, 0).x1 > CSng(LargeurCadre) + 0.01) Then
                ' 3 vers 1
                DeltaX = HItaliq(j, 0).x1 - HItaliq(j, 1).x2
                DeltaY = HItaliq(j, 0).y1 - HItaliq(j, 1).y2
                alphahelix = Math.Atan(DeltaY / DeltaX)
                HItaliq(j, 0).y1 = HItaliq(j, 0).y1 - (HItaliq(j, 0).x1 - CSng(LargeurCadre + 0.01)) * Math.Tan(alphahelix)
                HItaliq(j, 0).x1 = LargeurCadre + 0.01

                HItaliq(j, 0).Nx = HItaliq(j, 0).x1 + (HItaliq(j, 1).x2 - HItaliq(j, 0).x1) / 2
                'hélice de gauche
                HItaliq(j, 0).Ny = HItaliq(j, 0).y1 + (HItaliq(j, 1).y2 - HItaliq(j, 0).y1) / 2
                'hélice de gauche
            End If

            If HItaliq(j, 0).y1 < -0.01 Then
                ' 4 vers 2
                DeltaX = HItaliq(j, 0).x1 - HItaliq(j, 1).x2
                DeltaY = HItaliq(j, 1).y2 - HItaliq(j, 0).y1
                alphahelix = Math.Atan(DeltaX / DeltaY)
                HItaliq(j, 0).x1 = HItaliq(j, 1).x2 + CSng((HItaliq(j, 1).y2 + 0.01) * Math.Tan(alphahelix))
                HItaliq(j, 0).y1 = -0.01

                HItaliq(j, 0).Nx = HItaliq(j, 0).x1 + (HItaliq(j, 1).x2 - HItaliq(j, 0).x1) / 2
                ' hélice de gauche
                HItaliq(j, 0).Ny = HItaliq(j, 0).y1 + (HItaliq(j, 1).y2 - HItaliq(j, 0).y1) / 2
                ' hélice de gauche
            End If

            If HItaliq(j, 1).y2 < -0.01 Then
                ' 4 vers 2
                DeltaX = HItaliq(j, 0).x1 - HItaliq(j, 1).x2
                DeltaY = HItaliq(j, 0).y1 - HItaliq(j, 1).y2
                alphahelix = Math.Atan(DeltaX / DeltaY)
                HItaliq(j, 1).x2 = HItaliq(j, 0).x1 - CSng((HItaliq(j, 0).y1 + 0.01) * Math.Tan(alphahelix))
                HItaliq(j, 1).y2 = -0.01

                HItaliq(j, 0).Nx = HItaliq(j, 0).x1 + (HItaliq(j, 1).x2 - HItaliq(j, 0).x1) / 2
                'hélice de gauche
                HItaliq(j, 0).Ny = HItaliq(j, 0).y1 + (HItaliq(j, 1).y2 - HItaliq(j, 0).y1) / 2
                'hélice de gauche
            End If

            '
            If FlagHemiNord Then
                ' The start is clipped to x = -0.01 before the end test below, so the end clip
                ' uses the already-clipped start.
                If HItaliq(j, 0).x1 <= -0.01 Then
                    ' 1 vers 3
                    DeltaX = HItaliq(j, 1).x2 - HItaliq(j, 0).x1
                    DeltaY = HItaliq(j, 0).y1 - HItaliq(j, 1).y2
                    alphahelix = Math.Atan(DeltaY / DeltaX)
                    HItaliq(j, 0).x1 = -0.01
                    ' DeltaX is taken as x2 - x1 here, the reverse of the other blocks, so the
                    ' tangent has the opposite sign and the "+" makes up for it. With x1=-10,
                    ' y1=-5, x2=10, y2=5 the tangent is -0.5 and y1 = 5 + 10.01*(-0.5) = -0.005.
                    HItaliq(j, 0).y1 = HItaliq(j, 1).y2 + CSng((HItaliq(j, 1).x2 + 0.01) * Math.Tan(alphahelix))

                    HItaliq(j, 0).Nx = HItaliq(j, 0).x1 + (HItaliq(j, 1).x2 - HItaliq(j, 0).x1) / 2
                    'hélice de gauche
                    HItaliq(j, 0).Ny = HItaliq(j, 0).y1 + (HItaliq(j, 1).y2 - HItaliq(j, 0).y1) / 2
                    'hélice de gauche
                End If

                If HItaliq(j, 1).x2 <= -0.01 Then
                    ' 2 vers 3
                    DeltaX = HItaliq(j, 0).x1 - HItaliq(j, 1).x2
                    DeltaY = HItaliq(j, 0).y1 - HItaliq(j, 1).y2
                    alphahelix = Math.Atan(DeltaY / DeltaX)
                    HItaliq(j, 1).x2 = -0.01
                    HItaliq(j, 1).y2 = HItaliq(j, 0).y1 - CSng((HItaliq(j, 0).x1 + 0.01) * Math.Tan(alphahelix))

                    HItaliq(j, 0).Nx = HItaliq(j, 0).x1 + (HItaliq(j, 1).x2 - HItaliq(j, 0).x1) / 2
                    'hélice de gauche
                    HItaliq(j, 0).Ny = HItaliq(j, 0).y1 + (HItaliq(j, 1).y2 - HItaliq(j, 0).y1) / 2
                    'hélice de gauche
                End If
            End If


            If FlagHemiSud Then
                ' cas d'une helice dont le milieu se situe à gauche du cadre:
                '   H(j,0)____H(j,1)  |  -------
                '               -------|
                '      (master)        |   (slave)
                '  Dans ce cas exactement plus de 1 cycle
                '  soit Xfin-Xdepart > = 400 nm ou Xfin - Xdepart = LIntervalle + k 400

                If (HItaliq(j, 0).x1 < -0.01) And (HItaliq(j, 1).x2 < -0.01) Then
                    ' 2 vers 4
                    DeltaX = HItaliq(j, 0).x1 - HItaliq(j, 1).x2
                    DeltaY = HItaliq(j, 0).y1 - HItaliq(j, 1).y2
                    alphahelix = Math.Atan(DeltaY / DeltaX)
                    HItaliq(j, 0).y1 = HItaliq(j, 0).y1 - CSng((HItaliq(j, 0).x1 + 0.01) * Math.Tan(alphahelix))
                    HItaliq(j, 0).x1 = -0.01

                    HItaliq(j, 0).Nx = HItaliq(j, 0).x1 + (HItaliq(j, 1).x2 - HItaliq(j, 0).x1) / 2
                    'hélice de gauche
                    HItaliq(j, 0).Ny = HItaliq(j, 0).y1 + (HItaliq(j, 1).y2 - HItaliq(j, 0).y1) / 2
                    'hélice de gauche
                End If

                If HItaliq(j, 0).x1 < -0.01 Then
                    ' 1 vers 3
                    DeltaX = HItaliq(j, 0).x1 - HItaliq(j, 1).x2
                    DeltaY = HItaliq(j, 0).y1 - HItaliq(j, 1).y2
                    alphahelix = Math.Atan(DeltaY / DeltaX)
                    HItaliq(j, 0).x1 = -0.01
                    HItaliq(j, 0).y1 = HItaliq(j, 1).y2 - CSng((HItaliq(j, 1).x2 + 0.01) * Math.Tan(alphahelix))

                    HItaliq(j, 0).Nx = HItaliq(j, 0).x1 + (HItaliq(j, 1).x2 - HItaliq(j, 0).x1) / 2
                    'hélice de gauche
                    HItaliq(j, 0).Ny = HItaliq(j, 0).y1 + (HItaliq(j, 1).y2 - HItaliq(j, 0).y1) / 2
                    'hélice de gauche
                End If

                If HItaliq(j, 1).x2 < -0.01 Then
                    ' 2 vers 1
                    DeltaX = HItaliq(j, 0).x1 - HItaliq(j, 1).x2
                    DeltaY = HItaliq(j, 0).y1 - HItaliq(j, 1).y2
                    alphahelix = Math.Atan(DeltaY / DeltaX)
                    HItaliq(j, 1).x2 = -0.01
                    HItaliq(j, 1).y2 = HItaliq(j, 0).y1 - CSng((HItaliq(j, 0).x1 + 0.01) * Math.Tan(alphahelix))

                    HItaliq(j, 0).Nx = HItaliq(j, 0).x1 + (HItaliq(j, 1).x2 - HItaliq(j, 0).x1) / 2
                    'hélice de gauche
                    HItaliq(j, 0).Ny = HItaliq(j, 0).y1 + (HItaliq(j, 1).y2 - HItaliq(j, 0).y1) / 2
                    'hélice de gauche
                End If

            End If ' test hemisud H

        Next j
    End Sub

    ''' <summary>
    ''' Scans TA to TG for the smallest and largest X and Y. Each loop runs from 0 to its count
    ''' minus 1, so a count of zero or less skips that set.
    ''' </summary>
    Private Sub filtreLimitesDesDonnéesBrutesCadran()
        Dim i As Integer
        Dim xMinDepart, yMinDepart As Single
        ' The minima start at 0, so xXmin and yYmin never come out above 0, even when every point
        ' is positive.
        xMinDepart = 0 : yMinDepart = 0
        xXmin = xMinDepart
        yYmin = yMinDepart

        For i = 0 To upTA - 1
            ' A point replaces the minimum only when it is strictly smaller. Ties leave the value
            ' unchanged.
            If xXmin <= TA(i).X Then xXmin = xXmin Else xXmin = TA(i).X
            If yYmin <= TA(i).Y Then yYmin = yYmin Else yYmin = TA(i).Y

            If xXmax >= TA(i).X Then xXmax = xXmax Else xXmax = TA(i).X
            If yYmax >= TA(i).Y Then yYmax = yYmax Else yYmax = TA(i).Y
        Next i

        For i = 0 To upTB - 1
            If xXmin <= TB(i).X Then xXmin = xXmin Else xXmin = TB(i).X
            If yYmin <= TB(i).Y Then yYmin = yYmin Else yYmin = TB(i).Y
            If xXmax >= TB(i).X Then xXmax = xXmax Else xXmax = TB(i).X
            If yYmax >= TB(i).Y Then yYmax = yYmax Else yYmax = TB(i).Y
        Next i

        For i = 0 To upTC - 1
            If xXmin <= TC(i).X Then xXmin = xXmin Else xXmin = TC(i).X
            If yYmin <= TC(i).Y Then yYmin = yYmin Else yYmin = TC(i).Y
            If xXmax >= TC(i).X Then xXmax = xXmax Else xXmax = TC(i).X
            If yYmax >= TC(i).Y Then yYmax = yYmax Else yYmax = TC(i).Y
        Next i

        For i = 0 To upTD - 1
            If xXmin <= TD(i).X Then xXmin = xXmin Else xXmin = TD(i).X
            If yYmin <= TD(i).Y Then yYmin = yYmin Else yYmin = TD(i).Y
            If xXmax >= TD(i).X Then xXmax = xXmax Else xXmax = TD(i).X
            If yYmax >= TD(i).Y Then yYmax = yYmax Else yYmax = TD(i).Y
        Next i

        For i = 0 To upTE - 1
            If xXmin <= TE(i).X Then xXmin = xXmin Else xXmin = TE(i).X
            If yYmin <= TE(i).Y Then yYmin = yYmin Else yYmin = TE(i).Y
            If xXmax >= TE(i).X Then xXmax = xXmax Else xXmax = TE(i).X
            If yYmax >= TE(i).Y Then yYmax = yYmax Else yYmax = TE(i).Y
        Next i

        For i = 0 To upTF - 1
            If xXmin <= TF(i).X Then xXmin = xXmin Else xXmin = TF(i).X
            If yYmin <= TF(i).Y Then yYmin = yYmin Else yYmin = TF(i).Y
            If xXmax >= TF(i).X Then xXmax = xXmax Else xXmax = TF(i).X
            If yYmax >= TF(i).Y Then yYmax = yYmax Else yYmax = TF(i).Y
        Next i

        For i = 0 To upTG - 1
            If xXmin <= TG(i).X Then xXmin = xXmin Else xXmin = TG(i).X
            If yYmin <= TG(i).Y Then yYmin = yYmin Else yYmin = TG(i).Y
            If xXmax >= TG(i).X Then xXmax = xXmax Else xXmax = TG(i).X
            If yYmax >= TG(i).Y Then yYmax = yYmax Else yYmax = TG(i).Y
        Next i


    End Sub
End Class
