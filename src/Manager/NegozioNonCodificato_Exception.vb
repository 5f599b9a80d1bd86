Namespace Manager

    ''' <summary>
    ''' Separate type lets callers catch an unregistered shop apart from other errors; the
    ''' parameterless form supplies fixed text.
    ''' </summary>
    Public Class NegozioNonCodificato_Exception : Inherits Exception

        ' Costruttore senza argomenti necessario.
        Sub New()
            MyBase.New("Negozio non codificato")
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
