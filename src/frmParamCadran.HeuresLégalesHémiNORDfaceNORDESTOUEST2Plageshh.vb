Partial Public Class frmParamCadran
    Inherits Form

    ''' <summary>
    ''' Delegates to the shared two-range routine with True; the north-west wrapper below passes
    ''' False instead.
    ''' </summary>
    Private Sub HeuresLégalesHémiNORDfaceNORDEST2Plageshh()
        HeuresLégalesHémiNORDfaceNORD2Plageshh(True)
    End Sub

    Private Sub HeuresLégalesHémiNORDfaceNORDOUEST2Plageshh()
        HeuresLégalesHémiNORDfaceNORD2Plageshh(False)
    End Sub

End Class
