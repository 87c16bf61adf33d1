' Lengthens the point lists TD, TE and TF at one end. Each method handles one list and reads the
' matching column of AABB: Mar21Sep, Avr21Aou or Mai21Jui. The hemisphere flags, flagSud with the
' "Est"/"Ouest" text of frmParamCadran.lblWE, flagMatin and flagSoir choose which end is worked
' on: the last two points for the "Est" and flagMatin cases, the first two for "Ouest" and
' flagSoir. The chosen points go to MadamZo as a direction vector and to ProlongerDéclinaisons as
' a start point, and the shared fields NewX and NewY are then written over the end point. In the
' flagSud cases the extension happens only when AABB shows a run of the "  >|x|<  " marker
' starting (Est) or ending (Ouest); otherwise the method returns at once.
Imports System.Windows.Forms

Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on TD with the Mar21Sep column, treating upTD as the number of points in use, so the
    ''' last point is TD(upTD - 1). Every guard and failed scan uses Exit Sub, so a branch that
    ''' gives up also skips every branch after it, including the whole FlagHemiSud block.
    ''' </summary>
    Private Sub SeptembreTD()
        Dim A As Integer
        ' FlagChgt starts False and is set only by a scan that finds the wanted marker edge.
        Dim FlagChgt As Boolean
        Dim Xa As Double, Ya As Double
        Dim Xb As Double, Yb As Double
        If FlagHemiNord Then
            If flagSud = True And frmParamCadran.lblWE.Text = "Est" Then
                ' Two points are needed to form a direction, so with upTD of 0 or 1 the method
                ' stops here.
                If upTD <= 1 Then Exit Sub
                ' Finds the first row where the marker begins: row A-1 lacks it and row A has it.
                ' Example: rows 0 to 3 reading text, text, marker, marker stop at A = 2. Rows 0 to
                ' upAABB can be compared; with upAABB = 0 the loop does not run and the method
                ' exits.
                For A = 1 To upAABB
                    If AABB(A - 1).Mar21Sep <> "  >|x|<  " And AABB(A).Mar21Sep = "  >|x|<  " Then
                        FlagChgt = True : Exit For
                    End If
                Next
                If FlagChgt = False Then Exit Sub
                If FlagChgt = True Then
                    ' Takes the last two points, so the extension carries on past the last point
                    ' along the final segment.
                    Xa = TD(upTD - 2).X : Ya = TD(upTD - 2).Y
                    Xb = TD(upTD - 1).X : Yb = TD(upTD - 1).Y
                    ' Passes the direction from point upTD-2 to point upTD-1. Example: with upTD =
                    ' 5, TD(3) = (10, 4) and TD(4) = (12, 7), the vector is (2, 3).
                    MadamZo(Xb - Xa, Yb - Ya)
                    ProlongerDéclinaisons(Xa, Ya)
                    ' ReDim Preserve raises the upper bound to upTD + 1 and keeps the existing
                    ' points. upTD itself is not changed, so the write below still targets the old
                    ' last point.
                    ReDim Preserve TD(upTD + 1)
                    ' NewX and NewY are read straight after the two calls, so those calls must
                    ' have set them. The old last point is replaced rather than a new one
                    ' appended.
                    TD(upTD - 1).X = NewX : TD(upTD - 1).Y = NewY
                End If
            End If
            ' The morning case extends the same end as the East case, but does not consult AABB.
            If flagMatin = True Then
                If upTD <= 1 Then Exit Sub
                Xa = TD(upTD - 2).X : Ya = TD(upTD - 2).Y
                Xb = TD(upTD - 1).X : Yb = TD(upTD - 1).Y
                MadamZo(Xb - Xa, Yb - Ya)
                ProlongerDéclinaisons(Xa, Ya)
                ReDim Preserve TD(upTD + 1)
                TD(upTD - 1).X = NewX : TD(upTD - 1).Y = NewY
            End If
            ' The East and West branches both test lblWE.Text, so at most one of them runs for a
            ' given label value.
            If flagSud = True And frmParamCadran.lblWE.Text = "Ouest" Then
                If upTD <= 1 Then Exit Sub
                ' Finds the first row where the marker run ends: row A has it and row A+1 does
                ' not. Example: rows 0 to 2 reading marker, marker, text stop at A = 1.
                For A = 0 To upAABB - 1
                    If AABB(A).Mar21Sep = "  >|x|<  " And AABB(A + 1).Mar21Sep <> "  >|x|<  " Then
                        FlagChgt = True : Exit For
                    End If
                Next
                If FlagChgt = False Then Exit Sub
                If FlagChgt = True Then
                    ' Mirrors the East case at the start of the list. The direction runs from
                    ' TD(1) back to TD(0), TD(0) is overwritten, and the array is not resized.
                    Xa = TD(1).X : Ya = TD(1).Y
                    Xb = TD(0).X : Yb = TD(0).Y
                    MadamZo(Xb - Xa, Yb - Ya)
                    ProlongerDéclinaisons(Xa, Ya)
                    TD(0).X = NewX : TD(0).Y = NewY
                End If
            End If
            ' The evening case moves the first point like the West case, again with no AABB check.
            If flagSoir = True Then
                If upTD <= 1 Then Exit Sub
                Xa = TD(1).X : Ya = TD(1).Y
                Xb = TD(0).X : Yb = TD(0).Y
                MadamZo(Xb - Xa, Yb - Ya)
                ProlongerDéclinaisons(Xa, Ya)
                TD(0).X = NewX : TD(0).Y = NewY
            End If
        End If
        ' The southern block repeats the northern steps for TD without change.
        If FlagHemiSud Then
            If flagSud = True And frmParamCadran.lblWE.Text = "Est" Then
                If upTD <= 1 Then Exit Sub
                For A = 1 To upAABB
                    If AABB(A - 1).Mar21Sep <> "  >|x|<  " And AABB(A).Mar21Sep = "  >|x|<  " Then
                        FlagChgt = True : Exit For
                    End If
                Next
                If FlagChgt = False Then Exit Sub
                If FlagChgt = True Then
                    Xa = TD(upTD - 2).X : Ya = TD(upTD - 2).Y
                    Xb = TD(upTD - 1).X : Yb = TD(upTD - 1).Y
                    MadamZo(Xb - Xa, Yb - Ya)
                    ProlongerDéclinaisons(Xa, Ya)
                    ReDim Preserve TD(upTD + 1)
                    TD(upTD - 1).X = NewX : TD(upTD - 1).Y = NewY
                End If
            End If
            If flagMatin = True Then
                If upTD <= 1 Then Exit Sub
                Xa = TD(upTD - 2).X : Ya = TD(upTD - 2).Y
                Xb = TD(upTD - 1).X : Yb = TD(upTD - 1).Y
                MadamZo(Xb - Xa, Yb - Ya)
                ProlongerDéclinaisons(Xa, Ya)
                ReDim Preserve TD(upTD + 1)
                TD(upTD - 1).X = NewX : TD(upTD - 1).Y = NewY
            End If
            If flagSud = True And frmParamCadran.lblWE.Text = "Ouest" Then
                If upTD <= 1 Then Exit Sub
                For A = 0 To upAABB - 1
                    If AABB(A).Mar21Sep = "  >|x|<  " And AABB(A + 1).Mar21Sep <> "  >|x|<  " Then
                        FlagChgt = True : Exit For
                    End If
                Next
                If FlagChgt = False Then Exit Sub
                If FlagChgt = True Then
                    Xa = TD(1).X : Ya = TD(1).Y
                    Xb = TD(0).X : Yb = TD(0).Y
                    MadamZo(Xb - Xa, Yb - Ya)
                    ProlongerDéclinaisons(Xa, Ya)
                    TD(0).X = NewX : TD(0).Y = NewY
                End If
            End If
            If flagSoir = True Then
                If upTD <= 1 Then Exit Sub
                Xa = TD(1).X : Ya = TD(1).Y
                Xb = TD(0).X : Yb = TD(0).Y
                MadamZo(Xb - Xa, Yb - Ya)
                ProlongerDéclinaisons(Xa, Ya)
                TD(0).X = NewX : TD(0).Y = NewY
            End If
        End If

    End Sub
    ''' <summary>
    ''' Runs the same procedure as SeptembreTD on TE, upTE and the Avr21Aou column. Only its
    ''' southern East scan differs.
    ''' </summary>
    Private Sub AoûtTE()
        Dim A As Integer
        Dim FlagChgt As Boolean
        Dim Xa As Double, Ya As Double
        Dim Xb As Double, Yb As Double
        If FlagHemiNord Then
            If flagSud = True And frmParamCadran.lblWE.Text = "Est" Then
                ' As before, fewer than two TE points ends the whole method, not just this branch.
                If upTE <= 1 Then Exit Sub
                For A = 1 To upAABB
                    If AABB(A - 1).Avr21Aou <> "  >|x|<  " And AABB(A).Avr21Aou = "  >|x|<  " Then
                        FlagChgt = True : Exit For
                    End If
                Next
                If FlagChgt = False Then Exit Sub
                If FlagChgt = True Then
                    Xa = TE(upTE - 2).X : Ya = TE(upTE - 2).Y
                    Xb = TE(upTE - 1).X : Yb = TE(upTE - 1).Y
                    MadamZo(Xb - Xa, Yb - Ya)
                    ProlongerDéclinaisons(Xa, Ya)
                    ' The bound grows to upTE + 1 while the point at upTE - 1 is replaced just
                    ' below.
                    ReDim Preserve TE(upTE + 1)
                    TE(upTE - 1).X = NewX : TE(upTE - 1).Y = NewY
                End If
            End If
            If flagMatin = True Then
                If upTE <= 1 Then Exit Sub
                Xa = TE(upTE - 2).X : Ya = TE(upTE - 2).Y
                Xb = TE(upTE - 1).X : Yb = TE(upTE - 1).Y
                MadamZo(Xb - Xa, Yb - Ya)
                ProlongerDéclinaisons(Xa, Ya)
                ReDim Preserve TE(upTE + 1)
                TE(upTE - 1).X = NewX : TE(upTE - 1).Y = NewY
            End If
            If flagSud = True And frmParamCadran.lblWE.Text = "Ouest" Then
                If upTE <= 1 Then Exit Sub
                For A = 0 To upAABB - 1
                    If AABB(A).Avr21Aou = "  >|x|<  " And AABB(A + 1).Avr21Aou <> "  >|x|<  " Then
                        FlagChgt = True : Exit For
                    End If
                Next
                If FlagChgt = False Then Exit Sub
                If FlagChgt = True Then
                    ' As in the other West cases, TE(0) is moved outward along the line from TE(1)
                    ' through TE(0).
                    Xa = TE(1).X : Ya = TE(1).Y
                    Xb = TE(0).X : Yb = TE(0).Y
                    MadamZo(Xb - Xa, Yb - Ya)
                    ProlongerDéclinaisons(Xa, Ya)
                    TE(0).X = NewX : TE(0).Y = NewY
                End If
            End If
            ' Runs after the West branch if both flags are set, and then starts from the already
            ' moved TE(0).
            If flagSoir = True Then
                If upTE <= 1 Then Exit Sub
                Xa = TE(1).X : Ya = TE(1).Y
                Xb = TE(0).X : Yb = TE(0).Y
                MadamZo(Xb - Xa, Yb - Ya)
                ProlongerDéclinaisons(Xa, Ya)
                TE(0).X = NewX : TE(0).Y = NewY
            End If
        End If
        If FlagHemiSud Then
            If flagSud = True And frmParamCadran.lblWE.Text = "Est" Then
                If upTE <= 1 Then Exit Sub
                For A = 1 To upAABB
                    If AABB(A - 1).Avr21Aou <> "  >|x|<  " And AABB(A).Avr21Aou = "  >|x|<  " Then
                        ' Vetoes the first marker start found when the row two above it, with
                        ' index A-2 of at least 1, holds "    o    ". The loop then ends with
                        ' FlagChgt still False and the method exits. Example: rows 1 to 3 reading
                        ' "    o    ", text, marker stop at A = 3 and cancel the extension.
                        ' Because Exit For leaves on the first edge, later edges are never tried.
                        ' Row 0 is never tested, since A = 2 gives A-2 = 0.
                        If A - 2 > 0 AndAlso AABB(A - 2).Avr21Aou = "    o    " Then Exit For
                        FlagChgt = True : Exit For
                    End If
                Next
                If FlagChgt = False Then Exit Sub
                If FlagChgt = True Then
                    Xa = TE(upTE - 2).X : Ya = TE(upTE - 2).Y
                    Xb = TE(upTE - 1).X : Yb = TE(upTE - 1).Y
                    MadamZo(Xb - Xa, Yb - Ya)
                    ProlongerDéclinaisons(Xa, Ya)
                    ReDim Preserve TE(upTE + 1)
                    TE(upTE - 1).X = NewX : TE(upTE - 1).Y = NewY
                End If
            End If
            If flagMatin = True Then
                If upTE <= 1 Then Exit Sub
                ' The southern morning case extends the last TE point exactly as the northern one
                ' does.
                Xa = TE(upTE - 2).X : Ya = TE(upTE - 2).Y
                Xb = TE(upTE - 1).X : Yb = TE(upTE - 1).Y
                MadamZo(Xb - Xa, Yb - Ya)
                ProlongerDéclinaisons(Xa, Ya)
                ReDim Preserve TE(upTE + 1)
                TE(upTE - 1).X = NewX : TE(upTE - 1).Y = NewY
            End If
            If flagSud = True And frmParamCadran.lblWE.Text = "Ouest" Then
                If upTE <= 1 Then Exit Sub
                For A = 0 To upAABB - 1
                    ' The West edge test for the south has no "    o    " veto, unlike the East
                    ' scan above.
                    If AABB(A).Avr21Aou = "  >|x|<  " And AABB(A + 1).Avr21Aou <> "  >|x|<  " Then
                        FlagChgt = True : Exit For
                    End If
                Next
                If FlagChgt = False Then Exit Sub
                If FlagChgt = True Then
                    If upTE <= 1 Then Exit Sub
                    Xa = TE(1).X : Ya = TE(1).Y
                    Xb = TE(0).X : Yb = TE(0).Y
                    MadamZo(Xb - Xa, Yb - Ya)
                    ProlongerDéclinaisons(Xa, Ya)
                    TE(0).X = NewX : TE(0).Y = NewY
                End If
            End If
            If flagSoir = True Then
                If upTE <= 1 Then Exit Sub
                Xa = TE(1).X : Ya = TE(1).Y
                Xb = TE(0).X : Yb = TE(0).Y
                MadamZo(Xb - Xa, Yb - Ya)
                ProlongerDéclinaisons(Xa, Ya)
                TE(0).X = NewX : TE(0).Y = NewY
            End If
        End If

    End Sub
    ''' <summary>
    ''' Runs the same procedure on TF, upTF and the Mai21Jui column. It includes the southern East
    ''' veto that AoûtTE uses.
    ''' </summary>
    Private Sub JuilletTF()
        Dim A As Integer
        Dim FlagChgt As Boolean
        Dim Xa As Double, Ya As Double
        Dim Xb As Double, Yb As Double
        If FlagHemiNord Then
            If flagSud = True And frmParamCadran.lblWE.Text = "Est" Then
                If upTF <= 1 Then Exit Sub
                For A = 1 To upAABB
                    ' Finds the first row where the Mai21Jui marker begins. Only that first edge
                    ' matters, because the loop leaves on it.
                    If AABB(A - 1).Mai21Jui <> "  >|x|<  " And AABB(A).Mai21Jui = "  >|x|<  " Then
                        FlagChgt = True : Exit For
                    End If
                Next
                If FlagChgt = False Then Exit Sub
                If FlagChgt = True Then
                    Xa = TF(upTF - 2).X : Ya = TF(upTF - 2).Y
                    Xb = TF(upTF - 1).X : Yb = TF(upTF - 1).Y
                    MadamZo(Xb - Xa, Yb - Ya)
                    ProlongerDéclinaisons(Xa, Ya)
                    ReDim Preserve TF(upTF + 1)
                    TF(upTF - 1).X = NewX : TF(upTF - 1).Y = NewY
                End If
            End If
            If flagMatin = True Then
                If upTF <= 1 Then Exit Sub
                Xa = TF(upTF - 2).X : Ya = TF(upTF - 2).Y
                Xb = TF(upTF - 1).X : Yb = TF(upTF - 1).Y
                MadamZo(Xb - Xa, Yb - Ya)
                ProlongerDéclinaisons(Xa, Ya)
                ReDim Preserve TF(upTF + 1)
                ' The morning case enlarges TF and then overwrites TF(upTF - 1) with NewX and
                ' NewY.
                TF(upTF - 1).X = NewX : TF(upTF - 1).Y = NewY
            End If
            If flagSud = True And frmParamCadran.lblWE.Text = "Ouest" Then
                If upTF <= 1 Then Exit Sub
                For A = 0 To upAABB - 1
                    If AABB(A).Mai21Jui = "  >|x|<  " And AABB(A + 1).Mai21Jui <> "  >|x|<  " Then
                        FlagChgt = True : Exit For
                    End If
                Next
                If FlagChgt = False Then Exit Sub
                If FlagChgt = True Then
                    Xa = TF(1).X : Ya = TF(1).Y
                    Xb = TF(0).X : Yb = TF(0).Y
                    MadamZo(Xb - Xa, Yb - Ya)
                    ProlongerDéclinaisons(Xa, Ya)
                    ' Overwrites the first TF point, leaving the rest of the list unchanged.
                    TF(0).X = NewX : TF(0).Y = NewY
                End If
            End If
            If flagSoir = True Then
                If upTF <= 1 Then Exit Sub
                Xa = TF(1).X : Ya = TF(1).Y
                Xb = TF(0).X : Yb = TF(0).Y
                MadamZo(Xb - Xa, Yb - Ya)
                ProlongerDéclinaisons(Xa, Ya)
                TF(0).X = NewX : TF(0).Y = NewY
            End If
        End If
        If FlagHemiSud Then
            If flagSud = True And frmParamCadran.lblWE.Text = "Est" Then
                If upTF <= 1 Then Exit Sub
                For A = 1 To upAABB
                    If AABB(A - 1).Mai21Jui <> "  >|x|<  " And AABB(A).Mai21Jui = "  >|x|<  " Then
                        ' Applies the same "    o    " veto as AoûtTE, read from Mai21Jui. For
                        ' example, an edge found at A = 3 is dropped when AABB(1).Mai21Jui holds
                        ' that text.
                        If A - 2 > 0 AndAlso AABB(A - 2).Mai21Jui = "    o    " Then Exit For
                        FlagChgt = True : Exit For
                    End If
                Next
                If FlagChgt = False Then Exit Sub
                If FlagChgt = True Then
                    Xa = TF(upTF - 2).X : Ya = TF(upTF - 2).Y
                    Xb = TF(upTF - 1).X : Yb = TF(upTF - 1).Y
                    ' As in the other East cases, MadamZo receives the direction of the last
                    ' segment and ProlongerDéclinaisons receives the point TF(upTF - 2).
                    MadamZo(Xb - Xa, Yb - Ya)
                    ProlongerDéclinaisons(Xa, Ya)
                    ReDim Preserve TF(upTF + 1)
                    TF(upTF - 1).X = NewX : TF(upTF - 1).Y = NewY
                End If
            End If
            If flagMatin = True Then
                If upTF <= 1 Then Exit Sub
                Xa = TF(upTF - 2).X : Ya = TF(upTF - 2).Y
                Xb = TF(upTF - 1).X : Yb = TF(upTF - 1).Y
                MadamZo(Xb - Xa, Yb - Ya)
                ProlongerDéclinaisons(Xa, Ya)
                ' Raises the array bound to upTF + 1 before the old last point is replaced.
                ReDim Preserve TF(upTF + 1)
                TF(upTF - 1).X = NewX : TF(upTF - 1).Y = NewY
            End If
            If flagSud = True And frmParamCadran.lblWE.Text = "Ouest" Then
                If upTF <= 1 Then Exit Sub
                For A = 0 To upAABB - 1
                    If AABB(A).Mai21Jui = "  >|x|<  " And AABB(A + 1).Mai21Jui <> "  >|x|<  " Then
                        FlagChgt = True : Exit For
                    End If
                Next
                If FlagChgt = False Then Exit Sub
                If FlagChgt = True Then
                    If upTF <= 1 Then Exit Sub
                    Xa = TF(1).X : Ya = TF(1).Y
                    Xb = TF(0).X : Yb = TF(0).Y
                    MadamZo(Xb - Xa, Yb - Ya)
                    ProlongerDéclinaisons(Xa, Ya)
                    TF(0).X = NewX : TF(0).Y = NewY
                End If
            End If
            If flagSoir = True Then
                If upTF <= 1 Then Exit Sub
                Xa = TF(1).X : Ya = TF(1).Y
                Xb = TF(0).X : Yb = TF(0).Y
                MadamZo(Xb - Xa, Yb - Ya)
                ProlongerDéclinaisons(Xa, Ya)
                ' After this write, any later code that reads TF sees the moved first point in
                ' place of the original.
                TF(0).X = NewX : TF(0).Y = NewY
            End If
        End If

    End Sub
End Class
