Partial Public Class frmParamCadran
    Inherits Form

    ''' <summary>
    ''' The point tables of the northern hemisphere: FiltreHeuresSolaires with the columns of the
    ''' south face and of the meridional wall scanned from A (Dec22) to G (Juin21).
    ''' </summary>
    Private Sub FiltreHeuresSolairesNORD()
        FiltreHeuresSolaires(True)
    End Sub

    Private Sub FiltreHeuresSolairesSUD()
        FiltreHeuresSolaires(False)
    End Sub

End Class
