Imports System.Data.SqlClient
Imports System.Transactions
Imports System.Data.Common
Imports System.Data.OleDb

Namespace fendalia.common
Public Class SQLDatabase

#Region "Properties"

    ''' <summary>
    ''' The connection string and the one shared connection are process-wide; setting
    ''' ConnectionString replaces both.
    ''' </summary>
    Private Shared gConnString As String
    Private Shared gConn As DbConnection = Nothing

#End Region

#Region "Methods"

    ''' <summary>
    ''' Every caller gets the same shared instance, so closing it affects all of them. It is only
    ''' recreated while the reference is Nothing.
    ''' </summary>
    Shared Function getDefaultOpenConnection() As DbConnection
        If gConn Is Nothing Then
            InitgConn()
        End If
        Return gConn
    End Function

    ''' <summary>
    ''' Each call returns a separate, already opened connection of the TipoDB class, which the
    ''' caller must close. Any failure is rethrown wrapped, with the original as inner exception.
    ''' </summary>
    Public Shared Function getNewOpenConnection() As DbConnection
        Try
            If MyCastDB.TipoDB = MyCastDB.tipiDB.SqlServer2005 Then
                Dim cnn As SqlConnection = New SqlConnection(gConnString)
                cnn.Open()
                Return cnn
            Else
                Dim cnn As OleDbConnection = New OleDbConnection(gConnString)
                cnn.Open()
                Return cnn
            End If
        Catch ex As Exception
            Throw New Exception("Fallita la creazione della nuova connessione.", ex)
        End Try

    End Function

    Private Shared Sub InitgConn()
        ' The previous shared connection is closed first, so an open failure leaves no shared
        ' connection at all.
        CloseConnection()
        ' A Nothing string compares equal to "" here, so both raise the exception.
        If gConnString <> "" Then
            ' Kept only once open, so a connection that failed to open is tried again next time.
            Dim cnn As DbConnection
            If MyCastDB.TipoDB = MyCastDB.tipiDB.SqlServer2005 Then
                cnn = New SqlConnection(gConnString)
            Else
                cnn = New OleDbConnection(gConnString)
            End If
            cnn.Open()
            gConn = cnn
        Else
            Throw New Exception("Stringa di connessione sbagliata!")
        End If
    End Sub

    Private Shared Sub CloseConnection()
        If Not gConn Is Nothing Then
            gConn.Close()
            gConn.Dispose()
            gConn = Nothing
        End If
    End Sub

#End Region

#Region "Connection"
    Private Shared mobjTOP As TransactionOptions

    Public Shared Property ConnectionString() As String
        Get
            Return gConnString
        End Get
        Set(ByVal value As String)
            gConnString = value
            ' The new connection opens immediately, so an unusable string throws from the setter.
            InitgConn()
        End Set
    End Property

    Public Shared ReadOnly Property objTO() As TransactionOptions
        Get
            ' Built once, on first read: ReadCommitted isolation and a zero timeout, which
            ' System.Transactions treats as no limit.
            If mobjTOP = Nothing Then
                mobjTOP = New TransactionOptions
                mobjTOP.IsolationLevel = System.Transactions.IsolationLevel.ReadCommitted
                mobjTOP.Timeout = New TimeSpan(0, 0, 0)
            End If
            Return mobjTOP
        End Get
    End Property

#End Region

End Class
End Namespace
