' Declares a Windows Forms parameter form and the program's entry point. Its fields are
' per-instance state: hour bounds as text, longitude bounds in degrees and radians, two ranges,
' flags and drawing extents. filePath and enable are Shared, so the whole program has one value of
' each.
Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods marked Handles printbutton receive this button's events, and
    ''' assigning another Button moves those bindings to it.
    ''' </summary>
    Private WithEvents printbutton As Button
    Private printFont As Font
    ''' <summary>
    ''' Shared, so every instance of the form reads and writes the same path.
    ''' </summary>
    Private Shared filePath As String
    Dim HrMin As String
    Dim HrMax As String
    Dim TxtRpt As String
    Dim RDate As String
    Dim LGmin As Double
    Dim LGmax As Double
    Dim LGminRad As Double
    Dim LGmaxRad As Double
    Dim LGminPlage1 As Double
    Dim LGmaxPlage1 As Double
    Dim LGminPlage2 As Double
    Dim LGmaxPlage2 As Double
    Dim PremH As Double
    Dim DerH As Double
    Dim PremH1 As Double
    Dim DerH1 As Double
    Dim PremH2 As Double
    Dim DerH2 As Double
    Dim LGdem As Double
    Dim CPoint As String
    Dim valCone As Single
    Dim FlagSeptAus As Boolean
    Dim xXmin As Single
    Dim yYmin As Single
    Dim xXmax As Single
    Dim yYmax As Single
    Dim Diago As Double
    Dim DiagoString As String
    Dim flagTBIinfo As Boolean
    Dim flagGrilleDéclinaison As Boolean
    Dim flagGrilleMéridienne As Boolean
    Dim flagGrilleHeuresLégales As Boolean
    Dim flagTableauTemBabItaFait As Boolean
    Dim flagGrilleTemBabItaFait1 As Boolean
    Dim flagGrilleTemBabItaFait2 As Boolean
    Dim flagGrilleTemBabItaFait3 As Boolean
    Dim FlagTableauHLfait As Boolean
    Dim FlagRapporteurExtraM As Boolean
    Dim FlagRapporteurExtraS As Boolean
    Dim PROVISOIR As String
    Dim Gisem As Double
    Dim xGauche As Single
    Dim xDroite As Single
    Dim yBas As Single
    Dim yTop As Single
    Dim ix As Single
    Dim iy As Single
    Dim TestHM_out As Integer

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' InitializeComponent must run before any control on the form is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Property enable As Boolean

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for OLE features such as the clipboard.
    ''' </summary>
    <STAThread()>
    Public Shared Sub main()
        ' Visual styles must be enabled before the first control is created, or controls draw
        ' unthemed.
        Application.EnableVisualStyles()
        ' Run blocks until this form closes, and closing it ends the message loop and the program.
        ' Any code after this line runs only at shutdown. The default instance is run, because the
        ' other forms read this form's controls through it.
        Application.Run(frmParamCadran)
    End Sub
End Class
