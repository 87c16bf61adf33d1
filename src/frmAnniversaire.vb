' Declares a designer-style partial Windows Forms form whose constructor builds its controls
' through InitializeComponent, and whose Dispose override releases the component container before
' the base form. It holds four labels plus many per-instance numeric and string fields, grouped as
' doubles, coordinate pairs and Single-precision bounds, that the form's other members share.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmAnniversaire
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose, and only if the container was
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally so the base form is disposed even if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles clauses attach to these labels.
    ''' </summary>
    Friend WithEvents lblAniSousStylaire As Label
    Friend WithEvents lblAniStyleDroit As Label
    Friend WithEvents lblAngleType As Label
    Friend WithEvents lblInaaccessible As Label

    ''' <summary>
    ''' Class-level Dim fields are Private to each form instance and start at zero or Nothing until
    ''' assigned.
    ''' </summary>
    Dim DécliAni As Double
    Dim DateAni As String
    Dim DateAniPrint As String
    Dim AniSt As String
    Dim AniSst As String
    Dim AniSd As String

    Dim PremH As Double
    Dim DerH As Double
    Dim PremH1 As Double
    Dim DerH1 As Double
    Dim PremH2 As Double
    Dim DerH2 As Double
    Dim CPoint As String
    Dim xPA As Double
    Dim yPA As Double
    Dim xPB As Double
    Dim yPB As Double

    Dim xAx As Double
    Dim yAy As Double
    Dim xBx As Double
    Dim yBy As Double
    Dim xCx As Double
    Dim yCy As Double
    Dim xDx As Double
    Dim yDy As Double

    Dim xCST As Single
    Dim yCST As Single
    Dim xXmin As Single
    Dim yYmin As Single
    Dim xXmax As Single
    Dim yYmax As Single


    Dim LGdem As Double
    Dim Azimuth As Double
    Dim PosStyleRécup As Double
    Dim GisCentreA As Double
    Dim GisCentreB As Double
    Dim GisCentreC As Double
    Dim GisCentreD As Double
    Dim Gisem As Double
    Dim NewX As Double
    Dim NewY As Double
    Dim LargeurCadre As Double
    Dim HauteurCadre As Double
    Dim a As Integer

    Dim xGauche As Single
    Dim xDroite As Single

    Dim yBas As Single

    Dim ix As Single
    Dim iy As Single

End Class
