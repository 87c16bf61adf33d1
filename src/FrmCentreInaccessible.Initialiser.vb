Partial Public Class FrmCentreInaccessible
    Inherits System.Windows.Forms.Form

    Private Sub FiltreINACHeuresBabyItal()
        Dim iHeure, iDate, UpHBABY1, NbHeuresLigne As Integer
        Dim Lev, Cou, Hms As Double

        'Etablissement des heures babyloniennes -----------------------------------------------------
        If FlagHemiNord = True Then
            ' Column count comes from row 6 only; every row of both tables gets that many columns.
            ' Example: setting 285°, rising 90° gives Fix(195/15) = 13, so columns 0 to 13.
            UpHBABY1 = CInt(Fix((CooTbi(6).CoucherDEG - CooTbi(6).LeverDEG) / 15))
            upHBABY = UpHBABY1
            ReDim HBABY(7, upHBABY)
            upHITAL = UpHBABY1
            ReDim HITAL(7, upHITAL)
            For iDate = 0 To 7
                ' Each row's own count of whole hours between rising and setting; columns past it
                ' show "/" instead of a time.
                NbHeuresLigne = CInt(Fix((CooTbi(iDate).CoucherDEG - CooTbi(iDate).LeverDEG) / 15))  '2010.06.02
                Lev = CooTbi(iDate).LeverDEG
                For iHeure = 0 To UpHBABY1
                    Hms = Lev
                    ' HeFo3 is read only after FormaterHMS has been given this hour's angle.
                    FormaterHMS(Hms) : HBABY(iDate, iHeure).Heure = CStr(iHeure) : HBABY(iDate, iHeure).Hms = HeFo3
                    If iHeure > NbHeuresLigne Then HBABY(iDate, iHeure).Hms = "          /          "
                    ' 15° of hour angle is one hour, so each column is one hour after sunrise.
                    Lev = Lev + 15.0#
                Next iHeure
                Cou = CooTbi(iDate).CoucherDEG
                For iHeure = 0 To UpHBABY1
                    Hms = Cou
                    ' Italian hours count back from sunset, so labels are 0, -1, -2, and so on.
                    FormaterHMS(Hms) : HITAL(iDate, iHeure).Heure = CStr(-iHeure) : HITAL(iDate, iHeure).Hms = HeFo3
                    If iHeure > NbHeuresLigne Then HITAL(iDate, iHeure).Hms = "          /          "
                    Cou = Cou - 15.0#
                    ' Keeps the angle in 0 to 360 after stepping back past zero.
                    If Cou < 0.0# Then Cou = Cou + 360.0#
                Next iHeure
            Next iDate
        End If

        If FlagHemiSud = True Then
            UpHBABY1 = CInt(Fix((CooTbi(6).CoucherDEG - CooTbi(6).LeverDEG) / 15))
            upHBABY = UpHBABY1
            ReDim HBABY(8, upHBABY)
            upHITAL = UpHBABY1
            ReDim HITAL(8, upHITAL)
            For iDate = 0 To 7
                NbHeuresLigne = CInt(Fix((CooTbi(iDate).CoucherDEG - CooTbi(iDate).LeverDEG) / 15))
                Lev = CooTbi(iDate).LeverDEG
                For iHeure = 0 To UpHBABY1
                    Hms = Lev
                    FormaterHMS(Hms) : HBABY(iDate, iHeure).Heure = CStr(iHeure) : HBABY(iDate, iHeure).Hms = HeFo3
                    If iHeure > NbHeuresLigne Then HBABY(iDate, iHeure).Hms = "          /          "
                    Lev = Lev + 15.0#
                Next iHeure
                Cou = CooTbi(iDate).CoucherDEG
                For iHeure = 0 To UpHBABY1
                    Hms = Cou
                    FormaterHMS(Hms) : HITAL(iDate, iHeure).Heure = CStr(-iHeure) : HITAL(iDate, iHeure).Hms = HeFo3
                    If iHeure > NbHeuresLigne Then HITAL(iDate, iHeure).Hms = "          /          "
                    Cou = Cou - 15.0#
                    If Cou < 0.0# Then Cou = Cou + 360.0#
                Next iHeure
            Next iDate
        End If

    End Sub


    Private Sub Initialiser()
        Dim C As Double
        flagHeuresSidéralesFait = False 'Flag réinitialisé

        If FlagHemiNord = True Then Tx6 = "Nord"
        If FlagHemiSud = True Then Tx6 = "Sud"
        Tx3 = frmParamCadran.txtLatDeg.Text
        Tx4 = frmParamCadran.txtLatMin.Text
        Tx5 = frmParamCadran.txtLatSec.Text
        ' The sum is zero only when degrees, minutes and seconds are all zero, which selects the
        ' "Equateur" label.
        C = Val(Tx3) + Val(Tx4) + Val(Tx5)
        ValLATITUDE = C
        ' Blank or non-numeric fields are shown as "0".
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        If C = 0 Then GoTo aaaa
        txtLati.Text = Tx3 + "°" + Tx4 + "'" + Tx5 + "''" : lblLati.Text = Tx6
aaaa:   If C = 0 Then txtLati.Text = Tx3 + "°" + Tx4 + "'" + Tx5 + "''" : lblLati.Text = "Equateur"
        ' The value from the three text fields is replaced by the absolute latitude in degrees
        ' (radians × 180/π).
        ValLATITUDE = Math.Abs(Latitude * JP_RDD)

        If flagEst = True Then Tx6 = "Est"
        If flagEst = False Then Tx6 = "Ouest"
        Tx3 = frmParamCadran.txtLongDeg.Text
        Tx4 = frmParamCadran.txtLongMin.Text
        Tx5 = frmParamCadran.txtLongSec.Text
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        C = Val(Tx3) + Val(Tx4) + Val(Tx5)
        ' At zero longitude neither Est nor Ouest is written, so lblLongi keeps its existing text.
        If C = 0 Then GoTo bbbb
        txtLongi.Text = Tx3 + "°" + Tx4 + "'" + Tx5 + "''" : lblLongi.Text = Tx6
bbbb:   If C = 0 Then txtLongi.Text = Tx3 + "°" + Tx4 + "'" + Tx5 + "''"

        Tx6 = ""
        If Déclinaison < 0.0# Then Tx6 = "Est"
        If Déclinaison > 0.0# Then Tx6 = "Ouest"
        Tx3 = frmParamCadran.txtDécliDeg.Text
        Tx4 = frmParamCadran.txtDécliMin.Text
        Tx5 = frmParamCadran.txtDécliSec.Text
        If Val(Tx3) = 0 Then Tx3 = "0"
        If Val(Tx4) = 0 Then Tx4 = "0"
        If Val(Tx5) = 0 Then Tx5 = "0"
        txtDécli.Text = Tx3 + "°" + Tx4 + "'" + Tx5 + "''" : lblDécli.Text = Tx6

        If flagGreenwich = True Then
            optHeureGreenwich.Checked = True : optHeureLocale.Checked = False
            ' Blue and yellow mark Greenwich time; local time uses white and black.
            txtCorlong.BackColor = Color.Blue : txtCorlong.ForeColor = Color.Yellow
            lblNote.ForeColor = Color.Blue
            lblNote.Text = frmParamCadran.lblNote.Text
            txtCorlong.Text = frmParamCadran.txtCorlong.Text
        End If
        If flagGreenwich = False Then
            optHeureGreenwich.Checked = False : optHeureLocale.Checked = True
            txtCorlong.BackColor = Color.White : txtCorlong.ForeColor = Color.Black
            lblNote.ForeColor = Color.Black
            lblNote.Text = frmParamCadran.lblNote.Text
            txtCorlong.Text = frmParamCadran.txtCorlong.Text
        End If
        txtPremièreHeure.Text = frmParamCadran.txtPremièreHeure.Text
        txtDernièreHeure.Text = frmParamCadran.txtDernièreHeure.Text
        ' Rounds down to a quarter degree, which is one minute of time. Example: 97.3 gives 90 +
        ' Int(7.3*4)*0.25 = 97.25.
        LGmin = (Int((PremiereHeure - Int(PremiereHeure / 15) * 15) * 4) * 0.25) + Int(PremiereHeure / 15) * 15
        LGmax = (Int((DerniereHeure - Int(DerniereHeure / 15) * 15) * 4) * 0.25) + Int(DerniereHeure / 15) * 15
        ' Degrees to radians (π/180).
        LGminRad = LGmin * JP_DDR : LGmaxRad = LGmax * JP_DDR

    End Sub

End Class
