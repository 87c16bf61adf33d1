' Declares the Windows Forms window frmCooHorizontales: its controls, a print dialog and print
' document, and a block of private numeric, coordinate and flag fields. The constructor runs
' InitializeComponent, and Dispose releases the designer's component container before the base
' form. The private fields belong to the form instance, so a value written by one method stays
' visible to later calls until it is overwritten or the form is disposed.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Media
Imports System.Runtime.CompilerServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmCooHorizontales
    Inherits System.Windows.Forms.Form
#Disable Warning BC1061 ' Dans ce contexte, Catch appartient déjà intégralement à la propriété Try.
#Disable Warning BC42104 ' La variable est utilisée avant qu'une valeur ne lui soit affectée.
#Disable Warning BC42105 ' La fonction ne renvoie pas toujours une valeur sur tous les chemins de code.
#Disable Warning BC42099 ' Dans ce contexte, Catch appartient déjà complètement au bloc Try.

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws,
        ' so the form's own handle and resources are still released.
        Try
            ' When disposing is False the call comes from finalization, so managed objects are
            ' left alone; components stays Nothing if no designer component was ever added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of the partial class attach to these controls with Handles clauses;
    ''' each field is Nothing until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents cmdQuitter As Button
    Friend WithEvents lblLatitude As Label
    Friend WithEvents lblLongitude As Label
    Friend WithEvents lblDéclinaison As Label
    Friend WithEvents lblStyle As Label
    Friend WithEvents lblSousStylaire As Label
    Friend WithEvents lblStyleDroit As Label
    Friend WithEvents lblAziHt As Label
    Friend WithEvents dgAziHt As DataGridView
    Friend WithEvents optXYCentre As RadioButton
    Friend WithEvents optXYStyleDroit As RadioButton
    Friend WithEvents cmdCalculAZi As Button
    Friend WithEvents cmdImprimerAzimut As Button
    Friend WithEvents LblParamètres As Label
    Friend WithEvents LblChoisir As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lblDistBordHaut As Label
    Friend WithEvents lblDistBordGauche As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblLargeur As Label
    Friend WithEvents txtLargeurTab As TextBox
    Friend WithEvents lblRappel As Label
    Friend WithEvents txtDistHautTab As TextBox
    Friend WithEvents txtDistBGauche As TextBox
    Friend WithEvents txtHauteurTab As TextBox
    Friend WithEvents gbLimites As GroupBox
    Friend WithEvents lblLimitHt As Label
    Friend WithEvents lblLimitAzi As Label
    Friend WithEvents txtLimitHt As TextBox
    Friend WithEvents txtLimitAzi As TextBox
    Friend WithEvents cmdCalculHt As Button
    ''' <summary>
    ''' Holds the print dialog and print document; WithEvents on pd_PrintPage lets a PrintPage
    ''' handler in the class draw each page.
    ''' </summary>
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents pdlImprim As PrintDialog
    Friend WithEvents pd_PrintPage As PrintDocument
    Friend WithEvents lblCentreInac As Label
    Friend WithEvents lblCadInacSD As Label
    Friend WithEvents lblC As Label
    Friend WithEvents lblCD As Label
    Friend WithEvents lblNote As Label
    Friend WithEvents cmdImprimerHauteurs As Button
    Friend WithEvents lblEpure As Label

    ''' <summary>
    ''' Private fields shared by every method of the partial class; Double and Single fields start
    ''' at 0 and are not reset between calculations unless a method reassigns them.
    ''' </summary>
    Private DécliSol As Double
    Private LimiteHt As Double
    Private Dltx As Double
    Private Dlty As Double
    ''' <summary>
    ''' Fixed padded text of five spaces, two dashes and five spaces, kept as one constant so every
    ''' use shows the same marker.
    ''' </summary>
    Private Const SoulDroite As String = "     --     "
    Private XminPlage As Single
    Private XmaxPlage As Single
    Private YminPlage As Single
    Private XminPlage2 As Single
    Private XmaxPlage2 As Single
    Private YminPlage2 As Single
    Private DistBD As Double
    Private DstGauche As Double
    Private DstDroite As Double
    Private DmériD As Double
    Private DmériG As Double
    Private aG As Double
    Private aD As Double
    Private aG2 As Double
    Private aD2 As Double
    Private aLimG As Double
    Private aLimD As Double
    Private azG As Double
    Private azG2 As Double
    Private azGbis As Double
    Private AzDbis As Double
    Private azD As Double
    Private azD2 As Double
    Private xJuin As Single
    Private yJuin As Single
    Private JuinX As Single
    Private JuinY As Single
    Private xJuin2 As Single
    Private yJuin2 As Single
    Private Juin2X As Single
    Private Juin2Y As Single
    Private xDécembre As Single
    Private yDécembre As Single
    Private DécembreX As Single
    Private DécembreY As Single
    Private xDécembre2 As Single
    Private yDécembre2 As Single
    Private Décembre2X As Single
    Private Décembre2Y As Single
    Private InversionETEx As Single
    Private InversionHIVERx As Single
    Private Phi As Double
    Private angleDécli As Double
    Private TempoBG As Double
    Private nD As Integer
    Private nG As Integer
    Private Plage1 As Integer
    Private Lim As Double
    Private Tt As String
    ''' <summary>
    ''' Boolean flags start as False for each new form instance and keep whatever value a method
    ''' last assigned.
    ''' </summary>
    Private flagAzi As Boolean
    Private flagHt As Boolean
    Private FlagCouper As Boolean
    Private FlagPassNordEst As Boolean
    Private FlagPassNordOuest As Boolean
    Private flagCentreFait As Boolean

    ''' <summary>
    ''' Control fields can be used only after InitializeComponent returns, since before that call
    ''' they are all Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
