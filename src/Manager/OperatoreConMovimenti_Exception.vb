Namespace Manager

    ''' <summary>
    ''' Catching this type separates an operator with linked transactions from other errors; a
    ''' custom message replaces the default entirely.
    ''' </summary>
    Public Class OperatoreConMovimenti_Exception : Inherits Exception

        ' Costruttore senza argomenti necessario.
        Sub New()
            MyBase.New("Operatore con Movimenti Associati")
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
