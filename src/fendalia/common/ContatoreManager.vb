' Hands out sequential numbers kept in the Contatore table, with one row per counter identified by
' IDContatore. A single shared instance, obtained through getInstance, builds its read and
' increment commands once and reuses them for every caller. Each request starts a transaction on
' the caller's connection and reads Valore plus incremento as the next number. It then adds
' Incremento to the stored Valore and commits, so the returned value matches the one now stored.
' getLngContatore returns the number as a Long; getStrContatore wraps it in the row's prefix and
' suffix.
Namespace fendalia.common
Public Class ContatoreManager

    Private Shared myInstance As ContatoreManager
    Private cmdLeggiLngProgressivo As System.Data.Common.DbCommand
    Private cmdLeggiStrProgressivo As System.Data.Common.DbCommand
    Private cmdIncrementaProgressivo As System.Data.Common.DbCommand
    ''' <summary>
    ''' Transaction of the request in progress; both commands are bound to it, so the read and the
    ''' update commit or roll back together.
    ''' </summary>
    Private TransactionSerializable As System.Data.Common.DbTransaction

    Private Sub New()
        ' Computes the next number without changing the row; the UPDATE below then stores that
        ' same sum.
        cmdLeggiLngProgressivo = NuovoCommand("SELECT [Valore] + [incremento] as NuovoContatore FROM Contatore WHERE [IDContatore] = @IDContatore")
        cmdLeggiLngProgressivo.Parameters.Add(NuovoParametro("@IDContatore", tipiDati.Testo, 50))

        cmdLeggiStrProgressivo = NuovoCommand("SELECT [Prefisso],  ([Valore] + [incremento] ) as Valore, [Suffisso] FROM Contatore WHERE [IDContatore] = @IDContatore")
        cmdLeggiStrProgressivo.Parameters.Add(NuovoParametro("@IDContatore", tipiDati.Testo, 50))

        cmdIncrementaProgressivo = NuovoCommand("UPDATE [Contatore] SET [Valore] = [Valore] + [Incremento] WHERE [IDContatore] = @IDContatore")
        cmdIncrementaProgressivo.Parameters.Add(NuovoParametro("@IDContatore", tipiDati.Testo, 50))


    End Sub

    Public Shared Function getInstance() As ContatoreManager
        If myInstance Is Nothing Then
            myInstance = New ContatoreManager
        End If
        Return myInstance
    End Function


    ''' <summary>
    ''' Returns the next number for counter NomeTabella, or 0 when no row exists. cnn must already
    ''' be open, because a transaction is started on it directly. Example: Valore 41 with incremento
    ''' 1 returns 42 and leaves Valore at 42.
    ''' </summary>
    Public Function getLngContatore(ByVal cnn As System.Data.Common.DbConnection, ByVal NomeTabella As String) As Long
        Dim ex As Exception
        Dim rtn As Long
        Dim isError As Boolean = False
        Dim rd As System.Data.Common.DbDataReader = Nothing



        ' One caller at a time: the commands and the transaction field are shared by every
        ' caller of the single instance.
        SyncLock Me
            Try
                If TipoDB = tipiDB.SqlServer2005 Then
                    Me.TransactionSerializable = cnn.BeginTransaction(IsolationLevel.Serializable)
                Else
                    Me.TransactionSerializable = cnn.BeginTransaction(IsolationLevel.ReadCommitted)
                End If


                cmdLeggiLngProgressivo.Transaction = Me.TransactionSerializable
                cmdLeggiLngProgressivo.Connection = cnn
                cmdLeggiLngProgressivo.Parameters("@IDContatore").Value = NomeTabella
                rd = cmdLeggiLngProgressivo.ExecuteReader()
                If rd.Read Then
                    rtn = CLng(rd("NuovoContatore"))
                Else
                    isError = True

                End If
                ' The reader is closed before the UPDATE runs on the same connection, because many
                ' providers refuse a second command while a reader is still open.
                rd.Close()

                ' With no row there is nothing to increment, but the transaction is still
                ' committed below.
                If Not isError Then
                    cmdIncrementaProgressivo.Transaction = Me.TransactionSerializable
                    cmdIncrementaProgressivo.Connection = cnn
                    cmdIncrementaProgressivo.Parameters("@IDContatore").Value = NomeTabella
                    cmdIncrementaProgressivo.ExecuteNonQuery()

                End If

                Me.TransactionSerializable.Commit()
            Catch ex
                isError = True
                ' Rollback failures are swallowed so that the exception passed on wraps the
                ' original error as its inner exception.
                Try
                    Me.TransactionSerializable.Rollback()
                Catch
                End Try
                Throw New Exception("Eccezzione nell'incremento del contatore.", ex)
            Finally
                If rd IsNot Nothing Then
                    If Not rd.IsClosed Then
                        rd.Close()
                    End If
                End If
            End Try
        End SyncLock


        ' Only the missing-row case reaches here with isError set, because the catch path has
        ' already rethrown.
        If isError Then
            rtn = 0
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Returns Prefisso, the next number and Suffisso joined together, with ForzaPrefisso before
    ''' them and ForzaSuffisso after them when given, or Nothing when the row is missing. Example:
    ''' Prefisso FT, Valore 41, incremento 1, Suffisso /A and ForzaPrefisso X- give X-FT42/A.
    ''' </summary>
    Public Function getStrContatore(ByVal cnn As System.Data.Common.DbConnection, ByVal NomeTabella As String, Optional ByVal ForzaPrefisso As String = Nothing, Optional ByVal ForzaSuffisso As String = Nothing) As String
        Dim rtn As String
        Dim rtnPrefisso As String = ""
        Dim rtnSuffisso As String = ""
        Dim rtnProgr As String = Nothing
        Dim ex As Exception
        Dim rd As System.Data.Common.DbDataReader = Nothing

        ' One caller at a time: the commands and the transaction field are shared by every
        ' caller of the single instance.
        SyncLock Me
            Try
                If TipoDB = tipiDB.SqlServer2005 Then
                    Me.TransactionSerializable = cnn.BeginTransaction(IsolationLevel.Serializable)
                Else
                    Me.TransactionSerializable = cnn.BeginTransaction(IsolationLevel.ReadCommitted)
                End If
                cmdLeggiStrProgressivo.Transaction = Me.TransactionSerializable
                cmdLeggiStrProgressivo.Connection = cnn
                cmdLeggiStrProgressivo.Parameters("@IDContatore").Value = NomeTabella
                rd = cmdLeggiStrProgressivo.ExecuteReader()
                If rd.Read Then
                    ' CStr on a NULL Prefisso or Suffisso throws, which rolls the transaction back
                    ' and reaches the caller as the wrapped exception.
                    rtnPrefisso = CStr(rd("Prefisso"))
                    rtnProgr = CStr(rd("Valore"))
                    rtnSuffisso = CStr(rd("Suffisso"))
                Else
                    rtnProgr = Nothing
                End If
                rd.Close()
                ' rtnProgr also serves as the found-row flag: Nothing means no row was found, so
                ' no update is made.
                If rtnProgr IsNot Nothing Then
                    cmdIncrementaProgressivo.Transaction = Me.TransactionSerializable
                    cmdIncrementaProgressivo.Connection = cnn
                    cmdIncrementaProgressivo.Parameters("@IDContatore").Value = NomeTabella
                    cmdIncrementaProgressivo.ExecuteNonQuery()
                End If
                Me.TransactionSerializable.Commit()
            Catch ex
                rtnProgr = Nothing
                Try
                    Me.TransactionSerializable.Rollback()
                Catch
                End Try
                Throw New Exception("Eccezzione nell'incremento del contatore.", ex)
            Finally
                If rd IsNot Nothing Then
                    If Not rd.IsClosed Then
                        rd.Close()
                    End If
                End If
            End Try
        End SyncLock

        If rtnProgr Is Nothing Then
            Return Nothing
        End If

        ' A forced part is left out only when it is Nothing; an empty string counts as given but
        ' adds no characters.
        If Not ForzaPrefisso Is Nothing And Not ForzaSuffisso Is Nothing Then
            rtn = ForzaPrefisso & rtnPrefisso & rtnProgr & rtnSuffisso & ForzaSuffisso
        ElseIf Not ForzaPrefisso Is Nothing And ForzaSuffisso Is Nothing Then
            rtn = ForzaPrefisso & rtnPrefisso & rtnProgr & rtnSuffisso
        ElseIf ForzaPrefisso Is Nothing And Not ForzaSuffisso Is Nothing Then
            rtn = rtnPrefisso & rtnProgr & rtnSuffisso & ForzaSuffisso
        Else
            rtn = rtnPrefisso & rtnProgr & rtnSuffisso
        End If

        Return rtn
    End Function

End Class
End Namespace
