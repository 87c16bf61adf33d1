Imports System.Drawing.Printing
Imports System.Math
Imports System.Security.Cryptography
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer
    Private Const BordGauche As Double = 0.01
    Private Const BordDroitCadre As Double = 0.01
    Private Const BordBas As Double = 0.01
    Private Const HOEnt As Double = 15

    Friend WithEvents txtSDy As TextBox
    Friend WithEvents lblSDy As Label
    Friend WithEvents optStyleMaxi As RadioButton
    Friend WithEvents optStyleTronqué As RadioButton
    Friend WithEvents optStyleDroit As RadioButton
    Friend WithEvents lblDimSousStylaire As Label
    Friend WithEvents lblDimStyleDroit As Label
    Friend WithEvents lblDimStyle As Label
    Friend WithEvents txtDimStyle As TextBox
    Friend WithEvents lblDimCotéNord As Label
    Friend WithEvents txtDimSousStylaire As TextBox
    Friend WithEvents txtDimStyleDroit As TextBox
    Friend WithEvents txtDimCotéNord As TextBox
    Friend WithEvents txtCooStyleDroitX As TextBox
    Friend WithEvents txtCooPointNordY As TextBox
    Friend WithEvents txtCooPointNordX As TextBox
    Friend WithEvents lblCooPointSud As Label
    Friend WithEvents lbCooStyleDroit As Label
    Friend WithEvents lblCooPointNord As Label
    Friend WithEvents txtCooPointSudY As TextBox
    Friend WithEvents txtCooPointsudX As TextBox
    Friend WithEvents txtCooStyleDroitY As TextBox
    Friend WithEvents lblCooY As Label
    Friend WithEvents lblCooX As Label
    Friend WithEvents txtCooS As TextBox
    Friend WithEvents txtCooSD As TextBox
    Friend WithEvents txtCooN As TextBox
    Friend WithEvents lblAvertissement As Label
    Friend WithEvents cmdMéridienne As Button
    Friend WithEvents cmdTemBabIta As Button
    Friend WithEvents cmdEpure As Button
    Friend WithEvents cmdImprimer As Button
    Friend WithEvents imgPap As PictureBox
    Friend WithEvents lblDimCotéSud As Label
    Friend WithEvents txtDimCotéSud As TextBox
    Friend WithEvents cmdEpaisseur As Button
    Friend WithEvents dgwTcol As DataGridView
    Friend WithEvents lblRapel As Label
    Friend WithEvents pd_printPage As Printing.PrintDocument
    Friend WithEvents cdlImprimer As PrintDialog
    Friend WithEvents lblOrdre1 As Label
    Friend WithEvents lblInfoTemporaires As Label
    Friend WithEvents lblOrdre2 As Label

    ''' <summary>
    ''' Dim at class level makes these Private fields of the form. Each Double starts at 0 until
    ''' assigned, so code that reads them before a calculation sees zeros, not an error.
    ''' </summary>
    Dim LargeurCadre As Double
    Dim HauteurCadre As Double
    Dim Diagonale As Double
    Dim CoefSD As Double 'Coefficient sous-dimensionné du cadre du styledroit
    Dim CSty As Double 'Coefficient Cnord ou Ssud du STYLE
    Dim CSSt As Double 'Coefficient Cs stylaire
    Dim CNo As Double 'Coefficient Cnord
    Dim CSu As Double 'Coefficient Csud
    ''' <summary>
    ''' In VB.NET both names on a line like this take the type stated at its end. Each pair here and
    ''' below is Double, not just the last name.
    ''' </summary>
    Dim DSdToCN, DSdToCS As Double    'Distance stylaire de stylaire à CN et CS
    Dim DSdToCNN, DSdToCSS As Double  'Distance stylaire de CN et CS à Table
    Dim Ech1y As Double     'position de la 1ère heure (06h) sur l'échelle
    Dim Ech2y As Double     'position de la COUP sur l'échelle
    Dim Ech3y As Double     'position de la 12ème heure (00-24h) sur l'échelle  
    Dim Ech4y As Double     'position de la COUP+18mn sur l'échelle
    Dim Ech5y As Double     'position de la 18ème heure (18h) sur l'échelle
    Dim xPA, yPA As Double
    Dim xPB, yPB As Double
    Dim xAx, yAy As Double
    Dim xBx, yBy As Double
    Dim xCx, yCy As Double
    Dim xDx, yDy As Double
    ''' <summary>
    ''' xCST and yCST are Single, unlike the Double coordinates above. Any Double assigned to them
    ''' is narrowed to about seven significant digits.
    ''' </summary>
    Dim xCST As Single
    Dim yCST As Single

    ''' <summary>
    ''' These extremes are also Single and all start at 0. Until they are assigned, the minimum and
    ''' maximum read the same value.
    ''' </summary>
    Dim xXmin, yYmin As Single
    Dim xXmax, yYmax As Single


    Dim LGdem As Double 'LongueLégaleDemandée par l'opérateur
    Dim PremH As Double
    Dim DerH As Double
    Dim LGmin, LGmax As Double 'LG sur l'horizon (table ouverte sur 0-24h)
    Dim LGminRad As Double
    Dim LGmaxRad As Double
    Dim Horizon As Double
    Dim PosStyleRécup As Double

    Dim Azimuth As Double
    Dim GisCentreA, GisCentreB, GisCentreC, GisCentreD As Double
    Dim Gisem As Double
    Dim NewX, NewY As Double
    Dim xPti, yPti As Double

    'Paramètres de gestion des menus
    Dim FlagTABLEhlFaite As Boolean

    'Flags de contrle des outils donnant des infos appelées depuis d'autres formes
    Dim flagTBIinfo As Boolean
    ''' <summary>
    ''' Every flag starts False when the form is created and stays so until the form's code sets it.
    ''' </summary>
    Dim flagTableauINACTemBabItaFait As Boolean
    Dim flagGrilleDéclinaison As Boolean
    Dim flagGrilleMéridienne As Boolean
    Dim flagGrilleHeuresLégales As Boolean

    'Flags de contrle des outils de spécialisation de GrilleTemBabIta pour le tracé des MLT
    Dim flagGrilleTemBabItaFait1 As Boolean
    Dim flagGrilleTemBabItaFait2 As Boolean
    Dim flagGrilleTemBabItaFait3 As Boolean


    'Flag de verification de la disponibilité du calcul de la table
    Dim flagCalculRefusé As Boolean
End Class
