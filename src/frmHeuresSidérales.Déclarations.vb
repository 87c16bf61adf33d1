' Declares the fields and lifetime plumbing of a partial Windows Forms window: its buttons,
' labels, picture boxes, print dialog and print document, plus private numeric fields shared by
' the class's other parts. The constructor builds the controls through InitializeComponent, and
' Dispose releases the designer's component container before the base form cleans up.
Imports System.Drawing.Printing
Imports System.Math

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmHeuresSidérales
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CmdQuitter As System.Windows.Forms.Button
    Friend WithEvents lblParamètres As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblLargeurTable As System.Windows.Forms.Label
    Friend WithEvents lblHauteurTable As System.Windows.Forms.Label
    Friend WithEvents lblDistCentreBG As System.Windows.Forms.Label
    Friend WithEvents lblDistanceSDBH As System.Windows.Forms.Label
    Friend WithEvents lblDistanceSDBG As System.Windows.Forms.Label
    Friend WithEvents lblCentreBH As System.Windows.Forms.Label
    Friend WithEvents lblInfo1 As System.Windows.Forms.Label
    Friend WithEvents lblInfo2 As System.Windows.Forms.Label
    Friend WithEvents imgCad As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCalculer As System.Windows.Forms.Button
    Friend WithEvents cmdImprimer As System.Windows.Forms.Button
    Friend WithEvents imgPapillon As System.Windows.Forms.PictureBox
    Friend WithEvents lblImg1 As System.Windows.Forms.Label
    Friend WithEvents lblImg2 As System.Windows.Forms.Label
    Friend WithEvents lblImg3 As System.Windows.Forms.Label
    Friend WithEvents lblImg4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pdlImprim As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' Declared WithEvents, so handlers can attach to this PrintDocument through Handles clauses.
    ''' </summary>
    Friend WithEvents pd_PrintPage As System.Drawing.Printing.PrintDocument
    Friend WithEvents lblSDroit As System.Windows.Forms.Label
    Friend WithEvents lblCentre As System.Windows.Forms.Label
    Friend WithEvents cmdCalculerInac As System.Windows.Forms.Button

    ''' <summary>
    ''' Class-level Dim fields are private to the form, start at zero, and keep their values between
    ''' calls.
    ''' </summary>
    Dim Dltx, Dlty As Double
    Dim CEy As Double
    Dim BBx As Double

    Dim tAx, tAy As Double
    Dim tCx, tCy As Double
    Dim tDx, tDy As Double

    ''' <summary>
    ''' Each name here is Single, so these values carry less precision than the Double fields above.
    ''' </summary>
    Dim xJuin2, yJuin2 As Single, Juin2X As Single, Juin2Y As Single
    Dim xDécembre2, yDécembre2 As Single, Décembre2X As Single, Décembre2Y As Single

    ''' <summary>
    ''' InitializeComponent must run first, or every WithEvents control field stays Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is disposed even if disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit dispose and only once the container
            ' exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
