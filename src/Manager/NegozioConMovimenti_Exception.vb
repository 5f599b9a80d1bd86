Namespace Manager

    ''' <summary>
    ''' Separate type lets callers tell a shop with linked transactions apart from other errors when
    ''' catching.
    ''' </summary>
    Public Class NegozioConMovimenti_Exception : Inherits Exception

        ' Costruttore senza argomenti necessario.
        Sub New()
            MyBase.New("Negozio con Movimenti Associati")
        End Sub
        ' Costruttore che imposta la proprietà Message.
        Sub New(ByVal errMsg As String)
            MyBase.New(errMsg)
        End Sub
        ' Costruttore che imposta la proprietà Message e InnerException.
        Sub New(ByVal errMsg As String, ByVal inner_exc As Exception)
            MyBase.New(errMsg, inner_exc)
        End Sub

    End Class

End Namespace
