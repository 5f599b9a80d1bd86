#Region "IMPORT"

Imports Scontistica.fendalia.common
Imports System.Data.SqlClient
Imports System.Transactions
Imports System.IO
Imports System.Data.Common

#End Region

#Region "CLASSE DI GESTIONE TEMPO"

Namespace fendalia.common
''' <summary>
''' Classe per la gestione del controllo delle tempistiche dei processi monitorati.
''' </summary>
''' <remarks></remarks>
Public Class TimeManager

    ''' <summary>
    ''' TimeSpan is StopTimeStamp minus StartTimeStamp, so it is negative when stop precedes start.
    ''' </summary>
    Private Class TimeProcess
        Public Property StartTimeStamp() As DateTime
        Public Property StopTimeStamp() As DateTime
        Public ReadOnly Property TimeSpan() As TimeSpan
            Get
                Return (StopTimeStamp.Subtract(StartTimeStamp))
            End Get
        End Property

        Public Description As String

        Public Sub New(ByVal startTime As DateTime, ByVal stopTime As DateTime, ByVal Description As String)
            Me.StartTimeStamp = startTime
            Me.StopTimeStamp = stopTime
            Me.Description = Description
        End Sub
    End Class

    ''' <summary>
    ''' Entries stay in the order add was called, and toFile writes them in that order.
    ''' </summary>
    Private LSTTimeStamp As New List(Of TimeProcess)

    Private path As String

    Public Sub New(ByVal path As String)
        Me.path = path
    End Sub

    Public Sub add(ByVal startTime As DateTime, ByVal stopTime As DateTime, ByVal Description As String)
        LSTTimeStamp.Add(New TimeProcess(startTime, stopTime, Description))
    End Sub

    ''' <summary>
    ''' The file is rewritten after each entry with everything collected so far, so it ends up
    ''' holding all entries. With no entries the file is not touched.
    ''' </summary>
    Public Sub toFile()
        Dim messaggio As String = ""
        For Each t As TimeProcess In LSTTimeStamp
            ' Descriptions are padded to 40 characters but not cut, and a Nothing description
            ' throws. Each entry is followed by a blank line.
            messaggio = messaggio & t.Description.PadRight(40) & " --> " & t.TimeSpan.ToString & vbNewLine & vbNewLine
            File.WriteAllText(path, messaggio)
        Next
    End Sub
End Class
End Namespace

#End Region
