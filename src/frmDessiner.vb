' Partial Windows Forms class that declares this form's menu items and a large set of private
' fields: a Graphics object, scratch strings, Single-valued coordinates and scale factors, and
' Boolean flags. It contains no methods, so these fields are shared by every method in the other
' parts of the class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmDessiner
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles bind to these menu items' Click and other
    ''' events, and Friend exposes them to the rest of the assembly.
    ''' </summary>
    Friend WithEvents mnuHTU_HTMAnnéeComplète As ToolStripMenuItem
    Friend WithEvents mnuHTM_HTUHiverPrintemps As ToolStripMenuItem
    Friend WithEvents mnuHTU_HTMEtéAutomne As ToolStripMenuItem
    Friend WithEvents mnuHTU_HTMMéridienne As ToolStripMenuItem

    ''' <summary>
    ''' Dim at class level makes this and every following field Private to the form, and it lives as
    ''' long as the form instance does.
    ''' </summary>
    Dim g As Graphics
    Dim tt As String
    Dim tt2 As String
    Dim tt3 As String

    ''' <summary>
    ''' Single fields start at 0 until assigned, so any ratio built from them, such as one divided
    ''' by Lg or Ht, must wait until they are set.
    ''' </summary>
    Dim JpScreen As Single
    Dim Lg As Single
    Dim Ht As Single
    Dim Xmin As Single
    Dim Ymin As Single
    Dim Xmax As Single
    Dim Ymax As Single
    Dim minX As Single
    Dim maxX As Single
    Dim minY As Single
    Dim maxY As Single
    Dim Ybi As Single
    Dim frmAxeX As Single
    Dim frmAxeY As Single
    Dim PicBoxAxeX As Single
    Dim PicBoxAxeY As Single
    Dim DesAxeX As Single
    Dim DesAxeY As Single
    Dim dx As Single
    Dim dy As Single
    Dim Coef As Single

    Dim HrX As Single
    Dim HrY As Single
    Dim yy As Single

    'Gnomon *************************************************************************************
    Dim LTable As String
    ''' <summary>
    ''' These are Strings, unlike the Single fields around them, so arithmetic on them needs an
    ''' explicit conversion.
    ''' </summary>
    Dim HTable As String
    Dim DistCbg As String
    Dim DistCbH As String
    Dim DistSDbg As String
    Dim DistSDbH As String
    Dim ShiftC As Single
    Dim ShiftSD As Single

    Dim xGauche As Single
    Dim xDroite As Single
    Dim yBas As Single
    Dim yTop As Single
    Dim ix As Single
    Dim iy As Single

    'pour largeur A4
    Dim A4 As Single
    Dim CoefX As Single
    Dim CoefY As Single
    ''' <summary>
    ''' Boolean fields start False, so each mode is off until a method sets it.
    ''' </summary>
    Dim flagDonnéesBrutes As Boolean
    Dim flagHeuresTemporaires As Boolean
    Dim flagHeuresBabyloniques As Boolean
    Dim flagHeuresItaliques As Boolean
    Dim flagFocusTable As Boolean
    Dim flagTableOK As Boolean
    Dim flagTrameTemporaires As Boolean
    Dim flagTrameBabyloniques As Boolean
    Dim flagTrameItaliques As Boolean
    Dim flagAC As Boolean
    Dim flagHP As Boolean
    Dim flagEA As Boolean
    Dim flagAnT As Boolean
    Dim flagHPT As Boolean
    Dim flagEAT As Boolean
    Dim flagDhT As Boolean
    Dim flagMéT As Boolean
    Dim flagSoT As Boolean

    Dim flagCleanSolsticesTemporaires As Boolean
    Dim flagCleanSolsticesBabyloniques As Boolean
    Dim flagCleanSolsticesItaliques As Boolean
    Dim flagCleanTempo As Boolean
    Dim flagDisplay_1 As Boolean
    Dim flagDisplay_2 As Boolean
    Dim flagDisplay_3 As Boolean
    Dim flagDisplay_4 As Boolean
    Dim flagDisplay_5 As Boolean
    Dim flagDisplay_6 As Boolean
    Dim flagDisplay_7 As Boolean
    Dim flagdisplay_8 As Boolean
    ''' <summary>
    ''' Each _fait field pairs with the flagDisplay field of the same number.
    ''' </summary>
    Dim flagDisplay_1_fait As Boolean
    Dim flagDisplay_2_fait As Boolean
    Dim flagDisplay_3_fait As Boolean
    Dim flagDisplay_4_fait As Boolean
    Dim flagDisplay_5_fait As Boolean
    Dim flagDisplay_6_fait As Boolean
    Dim flagDisplay_7_fait As Boolean
    Dim flagDisplay_8_fait As Boolean
    Dim flagAnniversaireOK As Boolean
    Dim FlagOkOk As Boolean
    Dim flagDesMinutes As Boolean
End Class
