' Declares the private state of a partial Windows Forms form class: a Graphics field, a string,
' groups of Single values and many Boolean flags. A class-level Dim gives Private access, so only
' code inside this class, across all its partial parts, can read or set these fields.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Rebar
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDessinerInaccessible
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The field holds Nothing until a Graphics object is assigned, so drawing through it before
    ''' then raises a NullReferenceException.
    ''' </summary>
    Dim g As Graphics
    Dim tt As String

    ''' <summary>
    ''' Every Single field declared here starts at 0 until assigned.
    ''' </summary>
    Dim JpScreen As Single
    Dim Lg, Ht As Single
    Dim Xmin, Ymin, Xmax, Ymax, minX, maxX, minY, maxY, Ybi As Single
    Dim frmAxeX, frmAxeY, PicBoxAxeX, PicBoxAxeY, DesAxeX, DesAxeY As Single
    Dim dx, dy, Coef As Single
    Dim HrX, HrY, A4, CoefX, CoefY As Single


    ''' <summary>
    ''' Boolean fields default to False, so every flag below starts cleared when the form is
    ''' constructed.
    ''' </summary>
    Dim flagDonnéesBrutes As Boolean
    Dim flagHeurestemporaires, flagHeuresBabyloniques, flagHeuresItaliques As Boolean
    Dim flagFocusTable, flagCadreTrame As Boolean
    Dim flagTrameTemporaires, flagTrameBabyloniques, flagTrameItaliques As Boolean
    Dim flagCleanSolsticesTemporaires, flagCleanSolsticesBabyloniques, flagCleanSolsticesItaliques As Boolean
    Dim flagCleanTempo As Boolean
    Dim flagDisplay_1, flagDisplay_2, flagDisplay_3, flagDisplay_4 As Boolean
    Dim flagDisplay_5, flagDisplay_6, flagDisplay_7 As Boolean
    Dim flagDisplay_1_fait, flagDisplay_2_fait, flagDisplay_3_fait, flagDisplay_4_fait As Boolean
    Dim flagDisplay_5_fait, flagDisplay_6_fait, flagDisplay_7_fait As Boolean
    Dim flagAnniversaireOK As Boolean
    Dim flagDessinerMinutes As Boolean
    Dim flagHTU_HTMDonnéesBrutes As Boolean
    Dim flagHTU_HTMCadre As Boolean
    Dim flagHTU_HTMDroitesHoraires As Boolean
    Dim flagHTU_HTMHiverPrintemps As Boolean
    Dim flagHTU_HTMEtéAutomne As Boolean
    Dim flagHTU_HTMSolstices As Boolean
    Dim flagAnDB As Boolean
    Dim flagHPDB As Boolean
    Dim flagEADB As Boolean


End Class
