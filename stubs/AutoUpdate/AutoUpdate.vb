' Plain stand-in for the maker's updater library (AutoUpdate.AutoUpdate): it reads Version.txt
' under the remote path and tells whether it names a newer version than the running program.
' It downloads and installs nothing.
Imports System.IO
Imports System.Net
Imports System.Reflection

Namespace AutoUpdate

    Public Class AutoUpdate

        Private Const TimeoutMs As Integer = 3000

        ''' <summary>
        ''' True only when RemoteIPPing answers and RemotePath/Version.txt holds a version newer than
        ''' the program's that calls it; False when either can't be reached or the version is not newer.
        ''' </summary>
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Public Function AutoUpdate(ByVal ApplicationName As String, ByVal RemotePath As String, ByVal RemoteIPPing As String,
                                   ByVal User As String, ByVal Password As String, ByVal CodiciNegozi As List(Of String)) As Boolean
            Try
                If RemoteIPPing <> "" Then Leggi(RemoteIPPing)
                Dim remota As New Version(Leggi(RemotePath.TrimEnd("/"c) & "/Version.txt").Trim())
                Dim programma As Assembly = Assembly.GetCallingAssembly()
                Return remota > programma.GetName().Version
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Function Leggi(ByVal url As String) As String
            Dim req As WebRequest = WebRequest.Create(url)
            req.Timeout = TimeoutMs
            Using resp As WebResponse = req.GetResponse(), sr As New StreamReader(resp.GetResponseStream())
                Return sr.ReadToEnd()
            End Using
        End Function

    End Class

End Namespace
