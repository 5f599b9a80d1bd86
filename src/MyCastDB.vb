Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.OleDb

''' <summary>
''' Builds provider-specific ADO.NET objects, SQL Server or OLE DB, chosen by the shared TipoDB
''' setting, so calling code works with the Db base types only.
''' </summary>
Public Class MyCastDB


    Public Enum tipiDati
        Intero = 0
        Decimale = 1
        Data = 2
        Testo = 3
    End Enum
    Public Enum tipiDB
        SqlServer2005 = 0
        Access = 1
    End Enum

    ''' <summary>
    ''' Defaults to SqlServer2005 (0) and is shared by the whole process. SQLDatabase reads the same
    ''' property to choose its connection class, so connections and commands always agree.
    ''' </summary>
    Private Shared gTipoDB As tipiDB
    Public Shared Property TipoDB() As tipiDB
        Get
            Return gTipoDB
        End Get
        Set(ByVal value As tipiDB)
            gTipoDB = value
        End Set
    End Property

    ''' <summary>
    ''' Every value other than SqlServer2005 selects OLE DB. The connection must be of the matching
    ''' class, or the cast throws InvalidCastException.
    ''' </summary>
    Public Shared Function NuovoCommand(ByVal strSql As String, ByVal cnn As DbConnection) As DbCommand
        If gTipoDB = tipiDB.SqlServer2005 Then
            Return New SqlCommand(strSql, CType(cnn, SqlConnection))
        Else
            Return New OleDbCommand(strSql, CType(cnn, OleDbConnection))
        End If

    End Function

    Public Shared Function NuovoCommand(ByVal strSql As String) As DbCommand
        If gTipoDB = tipiDB.SqlServer2005 Then
            Return New SqlCommand(strSql)
        Else
            Return New OleDbCommand(strSql)
        End If

    End Function

    ''' <summary>
    ''' The command must come from the same provider as TipoDB, for the same cast reason.
    ''' </summary>
    Public Shared Function NuovoDataAdapter(ByVal cmd As DbCommand) As DbDataAdapter
        If gTipoDB = tipiDB.SqlServer2005 Then
            Return New SqlDataAdapter(CType(cmd, SqlCommand))
        Else
            Return New OleDbDataAdapter(CType(cmd, OleDbCommand))
        End If
    End Function

    Public Shared Function NuovoCommand() As DbCommand
        If gTipoDB = tipiDB.SqlServer2005 Then
            Return New SqlCommand()
        Else
            Return New OleDbCommand()
        End If
    End Function
    ''' <summary>
    ''' numero sets the size only for SQL Server text parameters (NVarChar, default 50). OLE DB text
    ''' parameters are created without a size.
    ''' </summary>
    Public Shared Function NuovoParametro(ByVal Nome As String, ByVal tipo As tipiDati, Optional ByVal numero As Integer = 50) As DbParameter
        If gTipoDB = tipiDB.SqlServer2005 Then
            Select Case tipo
                Case tipiDati.Data
                    Return New SqlClient.SqlParameter(Nome, SqlDbType.DateTime)
                Case tipiDati.Decimale
                    ' Decimals are declared with precision 18 and scale 4, that is up to 14
                    ' integer digits and 4 decimals.
                    Dim p As New SqlClient.SqlParameter(Nome, SqlDbType.Decimal)
                    p.Precision = 18
                    p.Scale = 4
                    Return p
                Case tipiDati.Intero
                    Return New SqlClient.SqlParameter(Nome, SqlDbType.Int)
                Case tipiDati.Testo
                    Return New SqlClient.SqlParameter(Nome, SqlDbType.NVarChar, numero)
            End Select
        Else
            Select Case tipo
                Case tipiDati.Data
                    Return New OleDb.OleDbParameter(Nome, OleDb.OleDbType.Date)
                Case tipiDati.Decimale
                    Dim p As New OleDb.OleDbParameter(Nome, OleDb.OleDbType.VarWChar)
                    p.Precision = 18
                    p.Scale = 4
                    Return p
                Case tipiDati.Intero
                    Return New OleDb.OleDbParameter(Nome, OleDb.OleDbType.Integer)
                Case tipiDati.Testo
                    Return New OleDb.OleDbParameter(Nome, OleDb.OleDbType.VarWChar)
            End Select
        End If
        ' Reached only for a tipo outside the four enum members, for example an integer cast to
        ' tipiDati.
        Return Nothing
    End Function
End Class
