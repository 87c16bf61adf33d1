' Prints the sundial's computed tables as pages of a print job and computes the ecliptic values
' those tables are built from. The two handlers match the signature of a PrintPageEventArgs
' handler. Each one draws a fixed header from the form's text boxes and flags, then draws rows
' from arrays of strings filled elsewhere on the form. Meeus derives Epsilon and the monthly
' offsets from the selected date's year and stores them in shared form fields. It also writes
' formatted text into the shared Tx1–Tx4 fields, which the print handlers reuse as scratch, so
' whichever one runs last decides what those fields hold.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Partial Public Class frmParamCadran
    Inherits System.Windows.Forms.Form

#Region "Dessin"

    ''' <summary>
    ''' Draws one page listing temporary, Babylonian and Italian hours with two polar points (P1,
    ''' P2) per hour. It never sets ev.HasMorePages, which defaults to False, so the print job ends
    ''' after this single page however many rows there are. Vertical positions are whole multiples
    ''' of FrHeight below the top margin. Horizontal positions are fixed offsets from the left
    ''' margin, in the Graphics' page units.
    ''' </summary>
    Private Sub pd_imprimeHeuresAnciennes3(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim i As Integer
        Dim rg As Graphics = ev.Graphics
        Dim lnCount, lnY, lnX, lnLeftMargin, lnTopMargin As Single
        lnLeftMargin = ev.MarginBounds.Left : lnTopMargin = ev.MarginBounds.Top
        Dim lnLines As Single, lnDI As Single
        Dim Txt1 As String = Nothing
        Dim FrFNormal As Font = New Font("Arial", 8)
        Dim FrFBold As Font = New Font("Arial", 8, FontStyle.Bold)
        Dim FrHeight As Single = FrFNormal.GetHeight(rg)
        Dim FrFTitre As Font = New Font("Arial", 11)
        Dim vbNoir As SolidBrush = New SolidBrush(Color.Black)
        Dim vbBleu As SolidBrush = New SolidBrush(Color.Blue)
        Dim l As Integer = 0
        Dim t As Double
        ' Val reads digits with "." as the decimal separator and stops at the first other
        ' character, so "2,5" gives 2. Format then pads to four decimals, so "2.5" becomes
        ' "2.5000".
        t = Val(txtReport.Text)
        Tx1 = Format(t, "#0.0000")
        lnLines = ev.MarginBounds.Height / FrHeight
        ' Counts pages across calls through a form field; this handler only adds to it.
        NbPages += 1
        Txt1 = "Heures temporaires, babyloniques et italiques."
        rg.DrawString(Txt1, FrFTitre, vbNoir, lnLeftMargin, lnTopMargin, New StringFormat)
        Txt1 = txtLieuDit.Text
        rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin, lnTopMargin + (2 * FrHeight), New StringFormat)
        Dim d, La, Lo, dC As String
        Dim WE As String
        ' The three flag tests run in order and the last true one wins. If both flagSeptentrional
        ' and flagAustral are set, the text reads "Austral"; with none set, the label's own text
        ' is kept.
        WE = lblWE.Text
        If flagMéridional = True Then WE = "Méridional"
        If flagSeptentrional = True Then WE = "Septentrional"
        If flagAustral = True Then WE = "Austral"
        d = "Latitude: " + txtLatDeg.Text + "°" + txtLatMin.Text + "'" + txtLatSec.Text + "'' " + lblNordSud.Text
        La = "Longitude: " + txtLongDeg.Text + "°" + txtLongMin.Text + "'" + txtLongSec.Text + "'' " + lblEstOuest.Text
        Lo = "Déclinaison: " + txtDécliDeg.Text + "°" + txtDécliMin.Text + "'" + txtDécliSec.Text + "'' " + WE
        Txt1 = d + "      " + La + "      " + Lo
        rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin, lnTopMargin + (3 * FrHeight), New StringFormat)
        ' The two tests cover both Boolean values, so dC is always assigned before it is drawn.
        If flagGreenwich = False Then dC = "Option: heure solaire locale."
        If flagGreenwich = True Then dC = "Option: heure solaire de Greenwich."
        Txt1 = dC
        rg.DrawString(Txt1, FrFBold, vbBleu, lnLeftMargin, lnTopMargin + (4 * FrHeight), New StringFormat)
        Txt1 = "( 3/3 ) Tableau pour dessiner les heures avec les coordonnées polaires."
        rg.DrawString(Txt1, FrFNormal, vbBleu, lnLeftMargin, lnTopMargin + (5 * FrHeight), New StringFormat)
        If flagGreenwich = False Then
            dC = "Ces 3 types d'heures et l'heure solaire locale doivent s'intersecter sur un même point de l'équinoxiale (vérification à faire)."
            Txt1 = dC
            rg.DrawString(Txt1, FrFNormal, vbBleu, lnLeftMargin, lnTopMargin + (6 * FrHeight), New StringFormat)
            ' The label text must match exactly, including the leading and trailing spaces. If it
            ' is neither " Degrés " nor " Grades ", no rapporteur line is drawn.
            If lblOptDegGrade.Text = " Degrés " Then
                dC = "Rapporteur: >      Valeur pour le report de la tangente: " + TxtRpt
                Txt1 = dC
                rg.DrawString(Txt1, FrFNormal, vbBleu, lnLeftMargin, lnTopMargin + (7 * FrHeight), New StringFormat)
            End If
            If lblOptDegGrade.Text = " Grades " Then
                dC = "Rapporteur: >      Valeur pour le report de la tangente: " + TxtRpt + "    Angle de position en grades."
                Txt1 = dC
                rg.DrawString(Txt1, FrFNormal, vbBleu, lnLeftMargin, lnTopMargin + (7 * FrHeight), New StringFormat)
            End If
        End If
        If flagGreenwich = True Then
            dC = "Ces 3 types d'heures doivent s'intersecter sur un même point de l'équinoxiale et sont décalées par rapport à l'heure solaire"
            Txt1 = dC
            rg.DrawString(Txt1, FrFNormal, vbBleu, lnLeftMargin, lnTopMargin + (6 * FrHeight), New StringFormat)
            dC = "de Greenwich (voir l'épure, vérication à faire)."
            Txt1 = dC
            rg.DrawString(Txt1, FrFNormal, vbBleu, lnLeftMargin, lnTopMargin + (7 * FrHeight), New StringFormat)
            If lblOptDegGrade.Text = " Degrés " Then
                dC = "Rapporteur: >      Valeur pour le report de la tangente: " + TxtRpt
                Txt1 = dC
                rg.DrawString(Txt1, FrFNormal, vbBleu, lnLeftMargin, lnTopMargin + (8 * FrHeight), New StringFormat)
            End If
            If lblOptDegGrade.Text = " Grades " Then
                dC = "Rapporteur: >      Valeur pour le report de la tangente: " + TxtRpt + "    Angle de position en grades."
                Txt1 = dC
                rg.DrawString(Txt1, FrFNormal, vbBleu, lnLeftMargin, lnTopMargin + (8 * FrHeight), New StringFormat)
            End If
        End If
        Txt1 = "HEURES          "
        rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin + 21, lnTopMargin + (10 * FrHeight), New StringFormat)
        ' The x offsets 301 and 564 match the offsets of the C->P1 and C->P2 columns drawn below.
        Txt1 = "|<---->|             Distances relatives au point 'C'            |<---->|"
        rg.DrawString(Txt1, FrFNormal, vbBleu, lnLeftMargin + 301, lnTopMargin + (11 * FrHeight), New StringFormat)

        ' Exactly one of the two branches runs. When FlagCalculTableOk is False, rows come from
        ' the two-dimensional HTempo/HBabylo/HItaliq arrays. When it is True, they come from the
        ' flat Tab* arrays whose upper bounds are held in upTab* fields.
        If FlagCalculTableOk = False Then
            Txt1 = "TEMPORAIRES"
            rg.DrawString(Txt1, FrFBold, vbBleu, lnLeftMargin, lnTopMargin + (12 * FrHeight), New StringFormat)
            Txt1 = "P1>   Angle de position    Report         C->P1          P2>   Angle de position    Report         C->P2    "
            rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin + 102, lnTopMargin + (12 * FrHeight), New StringFormat)
            ' lnDI is the running y position. It moves down one line only for a row that is
            ' actually drawn, so skipped entries leave no blank lines.
            lnDI = lnTopMargin + (12 * FrHeight)
            For i = 0 To 12
                ' If NH is a String, comparing it with Nothing is also true for an empty string,
                ' so rows with no hour label are skipped.
                If HTempo(i, 0).NH <> Nothing Then
                    lnDI += 1 * FrHeight
                    Txt1 = HTempo(i, 0).NH + "H."
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 35, lnDI, New StringFormat)
                    Txt1 = HTempo(i, 0).Apos1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 159, lnDI, New StringFormat)
                    Txt1 = HTempo(i, 0).Report1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 237, lnDI, New StringFormat)
                    Txt1 = HTempo(i, 0).HouV1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 282, lnDI, New StringFormat)
                    Txt1 = HTempo(i, 0).PtoC1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 301, lnDI, New StringFormat)
                    ' The second index selects the point: column 0 supplies the P1 fields and
                    ' column 1 supplies the P2 fields of the same hour.
                    Txt1 = HTempo(i, 1).Apos2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 424, lnDI, New StringFormat)
                    Txt1 = HTempo(i, 1).Report2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 500, lnDI, New StringFormat)
                    Txt1 = HTempo(i, 1).HouV2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 545, lnDI, New StringFormat)
                    Txt1 = HTempo(i, 1).PtoC2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 564, lnDI, New StringFormat)
                End If
            Next
            ' Two line heights separate each section from the last drawn row of the previous one.
            lnDI += 2 * FrHeight
            Txt1 = "BABYLONIQUES"
            rg.DrawString(Txt1, FrFBold, vbBleu, lnLeftMargin - 3, lnDI, New StringFormat)
            Txt1 = "P1>   Angle de position    Report         C->P1          P2>   Angle de position    Report         C->P2    "
            rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin + 102, lnDI, New StringFormat)
            For i = 0 To 24
                If HBabylo(i, 0).NH <> Nothing Then
                    lnDI += 1 * FrHeight
                    Txt1 = HBabylo(i, 0).NH + "H."
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 35, lnDI, New StringFormat)
                    Txt1 = HBabylo(i, 0).Apos1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 159, lnDI, New StringFormat)
                    Txt1 = HBabylo(i, 0).Report1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 237, lnDI, New StringFormat)
                    Txt1 = HBabylo(i, 0).HouV1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 282, lnDI, New StringFormat)
                    Txt1 = HBabylo(i, 0).PtoC1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 301, lnDI, New StringFormat)
                    Txt1 = HBabylo(i, 1).Apos2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 424, lnDI, New StringFormat)
                    Txt1 = HBabylo(i, 1).Report2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 500, lnDI, New StringFormat)
                    Txt1 = HBabylo(i, 1).HouV2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 545, lnDI, New StringFormat)
                    Txt1 = HBabylo(i, 1).PtoC2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 564, lnDI, New StringFormat)
                End If
            Next
            lnDI += 2 * FrHeight
            Txt1 = "    ITALIQUES"
            rg.DrawString(Txt1, FrFBold, vbBleu, lnLeftMargin, lnDI, New StringFormat)
            Txt1 = "P1>   Angle de position    Report         C->P1          P2>   Angle de position    Report         C->P2    "
            rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin + 102, lnDI, New StringFormat)
            ' Italian hours are read from index 24 down to 0, so they print in the reverse order
            ' of the other two sections.
            For i = 24 To 0 Step -1
                If HItaliq(i, 0).NH <> Nothing Then
                    lnDI += 1 * FrHeight
                    Txt1 = HItaliq(i, 0).NH + "H."
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 35, lnDI, New StringFormat)
                    Txt1 = HItaliq(i, 0).Apos1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 159, lnDI, New StringFormat)
                    Txt1 = HItaliq(i, 0).Report1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 237, lnDI, New StringFormat)
                    Txt1 = HItaliq(i, 0).HouV1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 282, lnDI, New StringFormat)
                    Txt1 = HItaliq(i, 0).PtoC1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 301, lnDI, New StringFormat)
                    Txt1 = HItaliq(i, 1).Apos2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 424, lnDI, New StringFormat)
                    Txt1 = HItaliq(i, 1).Report2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 500, lnDI, New StringFormat)
                    Txt1 = HItaliq(i, 1).HouV2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 545, lnDI, New StringFormat)
                    Txt1 = HItaliq(i, 1).PtoC2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 564, lnDI, New StringFormat)
                End If
            Next
        End If
        ' Same layout and x offsets as the branch above. Here a single record per row carries both
        ' the P1 and P2 fields.
        If FlagCalculTableOk = True Then
            Txt1 = "TEMPORAIRES"
            rg.DrawString(Txt1, FrFBold, vbBleu, lnLeftMargin, lnTopMargin + (12 * FrHeight), New StringFormat)
            Txt1 = "P1>   Angle de position    Report         C->P1          P2>   Angle de position    Report         C->P2    "
            rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin + 102, lnTopMargin + (12 * FrHeight), New StringFormat)
            lnDI = lnTopMargin + (12 * FrHeight)
            ' The loop runs to the upper bound stored in upTabTempo, not to a fixed 12, so the row
            ' count follows whatever filled TabTempo.
            For i = 0 To upTabTempo
                If TabTempo(i).heure <> Nothing Then
                    lnDI += 1 * FrHeight
                    Txt1 = TabTempo(i).heure + "H."
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 35, lnDI, New StringFormat)
                    Txt1 = TabTempo(i).Apos1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 159, lnDI, New StringFormat)
                    Txt1 = TabTempo(i).Report1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 237, lnDI, New StringFormat)
                    Txt1 = TabTempo(i).HouV1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 282, lnDI, New StringFormat)
                    Txt1 = TabTempo(i).PtoC1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 301, lnDI, New StringFormat)
                    Txt1 = TabTempo(i).Apos2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 424, lnDI, New StringFormat)
                    Txt1 = TabTempo(i).Report2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 500, lnDI, New StringFormat)
                    Txt1 = TabTempo(i).HouV2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 545, lnDI, New StringFormat)
                    Txt1 = TabTempo(i).PtoC2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 564, lnDI, New StringFormat)
                End If
            Next
            lnDI += 2 * FrHeight
            Txt1 = "BABYLONIQUES"
            rg.DrawString(Txt1, FrFBold, vbBleu, lnLeftMargin - 3, lnDI, New StringFormat)
            Txt1 = "P1>   Angle de position    Report         C->P1          P2>   Angle de position    Report         C->P2    "
            rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin + 102, lnDI, New StringFormat)
            For i = 0 To upTabBabylo
                If TabBabylo(i).heure <> Nothing Then
                    lnDI += 1 * FrHeight
                    Txt1 = TabBabylo(i).heure + "H."
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 35, lnDI, New StringFormat)
                    Txt1 = TabBabylo(i).Apos1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 159, lnDI, New StringFormat)
                    Txt1 = TabBabylo(i).Report1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 237, lnDI, New StringFormat)
                    Txt1 = TabBabylo(i).HouV1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 282, lnDI, New StringFormat)
                    Txt1 = TabBabylo(i).PtoC1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 301, lnDI, New StringFormat)
                    Txt1 = TabBabylo(i).Apos2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 424, lnDI, New StringFormat)
                    Txt1 = TabBabylo(i).Report2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 500, lnDI, New StringFormat)
                    Txt1 = TabBabylo(i).HouV2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 545, lnDI, New StringFormat)
                    Txt1 = TabBabylo(i).PtoC2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 564, lnDI, New StringFormat)
                End If
            Next
            lnDI += 2 * FrHeight
            Txt1 = "    ITALIQUES"
            rg.DrawString(Txt1, FrFBold, vbBleu, lnLeftMargin, lnDI, New StringFormat)
            Txt1 = "P1>   Angle de position    Report         C->P1          P2>   Angle de position    Report         C->P2    "
            rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin + 102, lnDI, New StringFormat)
            ' Like the other italic section, this one runs from upTabItali back to 0.
            For i = upTabItali To 0 Step -1
                If TabItali(i).heure <> Nothing Then
                    lnDI += 1 * FrHeight
                    Txt1 = TabItali(i).heure + "H."
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 35, lnDI, New StringFormat)
                    Txt1 = TabItali(i).Apos1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 159, lnDI, New StringFormat)
                    Txt1 = TabItali(i).Report1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 237, lnDI, New StringFormat)
                    Txt1 = TabItali(i).HouV1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 282, lnDI, New StringFormat)
                    Txt1 = TabItali(i).PtoC1
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 301, lnDI, New StringFormat)
                    Txt1 = TabItali(i).Apos2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 424, lnDI, New StringFormat)
                    Txt1 = TabItali(i).Report2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 500, lnDI, New StringFormat)
                    Txt1 = TabItali(i).HouV2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 545, lnDI, New StringFormat)
                    Txt1 = TabItali(i).PtoC2
                    rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 564, lnDI, New StringFormat)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws one page of the table for the requested legal or universal time, with two side-by-side
    ''' date columns. As in the other handler, HasMorePages is never set, so the output is one page.
    ''' </summary>
    Private Sub pd_ImprimeHeuresLégales(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim i As Integer
        Dim rg As Graphics = ev.Graphics
        Dim lnCount, lnY, lnX, lnLeftMargin, lnTopMargin As Single
        lnLeftMargin = ev.MarginBounds.Left : lnTopMargin = ev.MarginBounds.Top
        Dim lnLines As Single, lnDI As Single
        Dim Txt1 As String = Nothing
        Dim FrFNormal As Font = New Font("Arial", 8)
        Dim FrFBold As Font = New Font("Arial", 8, FontStyle.Bold)
        Dim FrHeight As Single = FrFNormal.GetHeight(rg)
        Dim FrFTitre As Font = New Font("Arial", 11)
        Dim vbNoir As SolidBrush = New SolidBrush(Color.Black)
        Dim vbBleu As SolidBrush = New SolidBrush(Color.Blue)
        Dim l As Integer = 0
        Dim t As Double
        t = Val(txtReport.Text)
        Tx1 = Format(t, "#0.0000")
        ' "#00" pads the minutes to two digits. With txtHLégale "14" and 5 minutes, hTU becomes
        ' "14h.05mn.".
        t = Val(txtMLégales.Text)
        Dim mc As String
        mc = Format(t, "#00")
        Dim hTU As String
        hTU = txtHLégale.Text + "h." + mc + "mn."
        lnLines = ev.MarginBounds.Height / FrHeight
        ' The title depends on the degree text box and on the Longitude field together. A degree
        ' value of 10 or less with a nonzero Longitude gives the Universal Time title. Any degree
        ' value over 10, or a Longitude of exactly 0, gives the local mean time title.
        If Val(txtLongDeg.Text) <= 10 And Abs(Longitude) <> 0 Then Txt1 = "Heure en Temps Universel demandée:  " + hTU
        If Val(txtLongDeg.Text) <= 10 And Abs(Longitude) = 0 Then Txt1 = "Heure moyenne locale demandée:  " + hTU
        If Val(txtLongDeg.Text) > 10 Then Txt1 = "Heure moyenne locale demandée:  " + hTU
        rg.DrawString(Txt1, FrFTitre, vbNoir, lnLeftMargin, lnTopMargin, New StringFormat)
        Txt1 = txtLieuDit.Text
        rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin, lnTopMargin + (2 * FrHeight), New StringFormat)
        ' mc and hTU are reused here to hold header text, so their time values are no longer
        ' available after this line.
        mc = "Latitude: " + txtLatDeg.Text + "°" + txtLatMin.Text + "'" + txtLatSec.Text + "'' " + lblNordSud.Text
        hTU = "Longitude: " + txtLongDeg.Text + "°" + txtLongMin.Text + "'" + txtLongSec.Text + "'' " + lblEstOuest.Text
        Dim WE As String
        WE = lblWE.Text
        If flagMéridional = True Then WE = "Méridional"
        If flagSeptentrional = True Then WE = "Septentrional"
        If flagAustral = True Then WE = "Austral"

        Dim Lo As String
        Lo = "Déclinaison: " + txtDécliDeg.Text + "°" + txtDécliMin.Text + "'" + txtDécliSec.Text + "'' " + WE
        Txt1 = mc + "      " + hTU + "      " + Lo
        rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin, lnTopMargin + (3 * FrHeight), New StringFormat)
        mc = "Style: " + txtStyle.Text
        hTU = "Sous stylaire: " + txtSousStylaire.Text
        Lo = "Style droit: " + txtStyleDroit.Text
        Dim sta As String
        sta = "A.position sous stylaire: " + txtStyleRapp.Text
        Dim rpt As String
        rpt = "Report: " + txtStyleReport.Text + "  " + Label3.Text
        Txt1 = mc + "   " + hTU + "   " + Lo + "       " + sta + "    " + rpt
        rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin, lnTopMargin + (4 * FrHeight), New StringFormat)
        ' Only the values 3, 4 and 5 set a legend. For any other value, Txt1 still holds the style
        ' line built above and that text is drawn again in blue.
        If OmbreCoef = 3 Then Txt1 = "<o> le soleil est sous l'horizon, <|> le soleil est derrière le plan du cadran, <x> l'ombre est 3 fois plus longue que le style."
        If OmbreCoef = 4 Then Txt1 = "<o> le soleil est sous l'horizon, <|> le soleil est derrière le plan du cadran, <x> l'ombre est 4 fois plus longue que le style."
        If OmbreCoef = 5 Then Txt1 = "<o> le soleil est sous l'horizon, <|> le soleil est derrière le plan du cadran, <x> l'ombre est 5 fois plus longue que le style."
        rg.DrawString(Txt1, FrFNormal, vbBleu, lnLeftMargin, lnTopMargin + (5 * FrHeight), New StringFormat)
        ' The season headings swap sides with the hemisphere flags so that each half of the table
        ' is labelled correctly.
        If FlagHemiNord = True Then Txt1 = "Hiver et Printemps.                                                                        Eté et Automne."
        If FlagHemiSud = True Then Txt1 = "Eté et Automne.                                                                              Hiver et Printemps."
        rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin, lnTopMargin + (7 * FrHeight), New StringFormat)
        ' The unit caption is empty for sexagesimal angles and "Grades" otherwise. It is drawn
        ' above both A.position columns.
        If flagOptDegSex = True Then Txt1 = ""
        If flagOptDegSex = False Then Txt1 = "Grades"
        rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 87, lnTopMargin + (9 * FrHeight), New StringFormat)
        rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 419, lnTopMargin + (9 * FrHeight), New StringFormat)
        ' Tx1 must already hold the formatted report value set at the start of this handler; it is
        ' printed above both Report columns.
        Txt1 = Tx1
        rg.DrawString(Txt1, FrFNormal, vbBleu, lnLeftMargin + 159, lnTopMargin + (9 * FrHeight), New StringFormat)
        rg.DrawString(Txt1, FrFNormal, vbBleu, lnLeftMargin + 491, lnTopMargin + (9 * FrHeight), New StringFormat)
        Txt1 = "Date"
        rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin, lnTopMargin + (10 * FrHeight), New StringFormat)
        Txt1 = "Date"
        rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin + 332, lnTopMargin + (10 * FrHeight), New StringFormat)
        Txt1 = "A.position"
        rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin + 83, lnTopMargin + (10 * FrHeight), New StringFormat)
        Txt1 = "A.position"
        rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin + 415, lnTopMargin + (10 * FrHeight), New StringFormat)
        Txt1 = "Report"
        rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin + 159, lnTopMargin + (10 * FrHeight), New StringFormat)
        Txt1 = "Report"
        rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin + 491, lnTopMargin + (10 * FrHeight), New StringFormat)
        Txt1 = "Point"
        rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin + 221, lnTopMargin + (10 * FrHeight), New StringFormat)
        Txt1 = "Point"
        rg.DrawString(Txt1, FrFBold, vbNoir, lnLeftMargin + 553, lnTopMargin + (10 * FrHeight), New StringFormat)
        lnDI = lnTopMargin + (10 * FrHeight)
        ' Each printed line pairs entry i (left half) with entry i+48 (right half, shifted 332
        ' units right). For example, LigneTab = 1 prints entries 1–48 beside 49–96, which is 48
        ' lines. The starting row comes from the LigneTab field.
        For i = LigneTab To 48
            lnDI += 1 * FrHeight
            Txt1 = EqTpHL(i).EqDate
            rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin, lnDI, New StringFormat)
            Txt1 = EqTpHL(i + 48).EqDate
            rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 332, lnDI, New StringFormat)
            Txt1 = EqTpHL(i).EqAPosition
            rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 88, lnDI, New StringFormat)
            Txt1 = EqTpHL(i + 48).EqAPosition
            rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 420, lnDI, New StringFormat)
            Txt1 = EqTpHL(i).EqRpt
            rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 155, lnDI, New StringFormat)
            Txt1 = EqTpHL(i + 48).EqRpt
            rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 487, lnDI, New StringFormat)
            Txt1 = EqTpHL(i).EqTouC
            rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 198, lnDI, New StringFormat)
            Txt1 = EqTpHL(i + 48).EqTouC
            rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 530, lnDI, New StringFormat)
            Txt1 = EqTpHL(i).EqIntersection
            rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 231, lnDI, New StringFormat)
            Txt1 = EqTpHL(i + 48).EqIntersection
            rg.DrawString(Txt1, FrFNormal, vbNoir, lnLeftMargin + 563, lnDI, New StringFormat)
            l += 1
        Next
        ' Placed two line heights below the last table row, so its position follows the number of
        ' rows printed.
        Txt1 = "Le <Point> est la distance relative au point 'C'."
        rg.DrawString(Txt1, FrFNormal, vbBleu, lnLeftMargin, lnDI + 2 * FrHeight, New StringFormat)
    End Sub
#End Region

    ''' <summary>
    ''' Computes Epsilon from the selected date's year as a cubic polynomial in centuries. It stores
    ''' the value in degrees-minutes-seconds text (Obliquité) and in grades. It then derives the
    ''' per-month values and the CerclePolaire text from it.
    ''' </summary>
    Private Sub Meeus()

        Dim m1, m2, m3, m4 As Double
        Dim j As Double

        m1 = 0.40909280422232835
        m2 = 0.0002269655248114287
        m3 = 0.0000000028604007185462566
        m4 = 0.000000008789672038515868
        RDate = dtpDate.Value
        ' The year is taken from the date itself, whatever the culture's date format.
        Année = dtpDate.Value.Year
        Dim U As Double
        ' U counts centuries from 2000; for example, a year of 2024 gives U = 0.24, and 1950 gives
        ' U = -0.5.
        U = (Val(Année) - 2000) / 100
        ' The terms are m1 − m2·U − m3·U² + m4·U³. At U = 0 the result is exactly m1.
        Epsilon = m1 - m2 * U - m3 * U ^ 2 + m4 * U ^ 3

        ' Epsilon est en radian
        Dim qDeg As Double
        ' Both qDeg and qGrd must be computed here, while Epsilon still has the value from the
        ' polynomial, because the next conversion overwrites Epsilon.
        qDeg = Epsilon * JP_RDD

        Dim qGrd As Double
        qGrd = (JP_90 - Epsilon) * JP_RDD

        ' JP_RG is 200/π, so from here on Epsilon is in grades, not radians as the note
        ' above says. For 0.409038 rad this gives about 26.040 gr. Everything below that reads
        ' Epsilon depends on this step coming first.
        Epsilon = Epsilon * JP_RG

        ' Splits qDeg into whole degrees, minutes and seconds using the Tx string fields as
        ' intermediates. For example, 10.51 gives Tx1 = 10, then 0.51·60 = 30.6 gives Tx2 = 30,
        ' then 0.6·60 = 36 gives 36 seconds.
        Tx1 = Int(qDeg)
        Tx2 = Int((qDeg - Val(Tx1)) * 60)
        Tx3 = ((qDeg - Val(Tx1)) * 60 - Val(Tx2)) * 60
        ' Math.Round rounds halves to the nearest even number by default, so 20.5 seconds becomes
        ' 20 and 21.5 becomes 22.
        j = Round(CDbl(Tx3))
        Tx4 = j
        Obliquité = "Obliquité de l'écliptique:   " + Tx1 + "° " + Tx2 + "' " + Tx4 + "''"

        ' These month values are scaled from Epsilon, which is now in grades. Paired months share
        ' one value, December and June are the negative and positive extremes, and March/September
        ' is zero.
        JP_DECE = -Epsilon
        JP_JAN_NOV = -Epsilon * 0.85510221473
        JP_FEV_OCT = -Epsilon * 0.455322238296
        JP_MAR_SEP = 0
        JP_AVR_AOU = +Epsilon * 0.5042097114623
        JP_MAI_JUIL = +Epsilon * 0.8672820414409
        JP_JUIN = +Epsilon

        ' cMaE is Epsilon in grades divided by a fixed reference value, so it equals 1 when
        ' Epsilon matches that reference exactly.
        cMaE = Epsilon / 26.038869598125

        ' The same degrees-minutes-seconds split as above, applied to qGrd; it reuses and
        ' overwrites Tx1–Tx4.
        Tx1 = Int(qGrd)
        Tx2 = Int((qGrd - Val(Tx1)) * 60)
        Tx3 = ((qGrd - Val(Tx1)) * 60 - Val(Tx2)) * 60
        j = Round(CDbl(Tx3))
        Tx4 = j
        CerclePolaire = Tx1 + "° " + Tx2 + "' " + Tx4 + "''"

    End Sub


End Class
