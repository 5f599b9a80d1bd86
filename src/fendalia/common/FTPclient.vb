Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

Namespace fendalia.common

''' <summary>
''' A file or folder of an FTP directory listing. FullName is the folder path and the name, ready
''' to be handed back to Download or FtpDelete.
''' </summary>
Public Class FTPfileInfo
    Private mFilename As String
    Private mPath As String
    Private mIsDirectory As Boolean

    Public Sub New(ByVal Path As String, ByVal Filename As String, ByVal IsDirectory As Boolean)
        mPath = Path
        mFilename = Filename
        mIsDirectory = IsDirectory
    End Sub

    Public ReadOnly Property Filename() As String
        Get
            Return mFilename
        End Get
    End Property

    Public ReadOnly Property FullName() As String
        Get
            ' Joined with no separator, so Path must end with "/". ListDirectoryDetail ensures
            ' this: an entry ("/IN/", "DataSync.zip") gives "/IN/DataSync.zip".
            Return mPath & mFilename
        End Get
    End Property

    Public ReadOnly Property IsDirectory() As Boolean
        Get
            Return mIsDirectory
        End Get
    End Property
End Class

''' <summary>
''' The entries of one FTP folder, as ListDirectoryDetail reads them.
''' </summary>
Public Class FTPdirectory
    Inherits List(Of FTPfileInfo)

    ''' <summary>
    ''' Files only, with the given extension ("zip" or ".zip"); "" gives every file.
    ''' </summary>
    Public Function GetFiles(ByVal ext As String) As FTPdirectory
        Dim ris As New FTPdirectory
        ' Leading dots are trimmed and case is lowered on both sides, so "ZIP", ".zip" and "zip"
        ' all match "a.Zip". A Nothing ext throws here, since TrimStart is called on it.
        Dim estensione As String = ext.TrimStart("."c).ToLower
        For Each f As FTPfileInfo In Me
            ' Folders are left out even when the extension is "", and a file with no extension
            ' passes only when ext is "".
            If Not f.IsDirectory AndAlso (estensione = "" OrElse Path.GetExtension(f.Filename).TrimStart("."c).ToLower = estensione) Then
                ris.Add(f)
            End If
        Next
        Return ris
    End Function
End Class

''' <summary>
''' FTP client on System.Net.FtpWebRequest. Remote paths such as "/IN/DataSync.zip" are taken from
''' the root of the server given at construction (e.g. "ftp://host:21/").
''' </summary>
Public Class FTPclient
    Private mHost As String
    Private mUser As String
    Private mPassword As String

    ' Unix listing: "-rw-r--r-- 1 owner group 1234 Dec 15 23:00 name"; DOS listing:
    ' "12-15-26  11:00PM  <DIR>  name" or "12-15-26  11:00PM  1234 name".
    Private Shared ReadOnly rxUnix As New Regex("^([\-dl])\S{9}\s+\S+\s+\S+\s+\S+\s+\d+\s+\w{3}\s+\d+\s+[\d:]+\s+(.+)$")
    Private Shared ReadOnly rxDos As New Regex("^\S+\s+\S+\s+(<DIR>|\d+)\s+(.+)$")

    Public Sub New(ByVal Hostname As String, ByVal Username As String, ByVal Password As String)
        mHost = Hostname.TrimEnd("/"c)
        mUser = Username
        mPassword = Password
    End Sub

    Private Function CreaRichiesta(ByVal RemotePath As String, ByVal Metodo As String) As FtpWebRequest
        If Not RemotePath.StartsWith("/") Then RemotePath = "/" & RemotePath
        Dim req As FtpWebRequest = CType(WebRequest.Create(mHost & RemotePath), FtpWebRequest)
        req.Credentials = New NetworkCredential(mUser, mPassword)
        req.Method = Metodo
        ' Binary mode sends the bytes unchanged and passive mode has the client open the data
        ' connection. With KeepAlive False the control connection closes after each request, so
        ' every call connects and logs in anew.
        req.UseBinary = True
        req.UsePassive = True
        req.KeepAlive = False
        Return req
    End Function

    ''' <summary>
    ''' Lists the folder; a connection or login failure is thrown.
    ''' </summary>
    Public Function ListDirectoryDetail(ByVal Directory As String) As FTPdirectory
        ' The slash makes the listing URL name a folder and becomes the Path of each entry.
        If Not Directory.EndsWith("/") Then Directory &= "/"
        Dim ris As New FTPdirectory
        Dim req As FtpWebRequest = CreaRichiesta(Directory, WebRequestMethods.Ftp.ListDirectoryDetails)
        ' Unlike Download, Upload and FtpDelete, nothing is caught here: a failure of GetResponse
        ' reaches the caller as an exception.
        Using resp As FtpWebResponse = CType(req.GetResponse(), FtpWebResponse), sr As New StreamReader(resp.GetResponseStream())
            Do
                Dim riga As String = sr.ReadLine()
                If riga Is Nothing Then Exit Do
                ' Each line is tried as a Unix listing first, then as DOS, and lines that fit
                ' neither, such as a "total" header, are dropped. In the Unix form "d" marks a
                ' folder, "l" (a link) counts as a file, and the name is the rest of the line,
                ' spaces included.
                Dim m As Match = rxUnix.Match(riga)
                If m.Success Then
                    ris.Add(New FTPfileInfo(Directory, m.Groups(2).Value, m.Groups(1).Value = "d"))
                Else
                    m = rxDos.Match(riga)
                    If m.Success Then ris.Add(New FTPfileInfo(Directory, m.Groups(2).Value, m.Groups(1).Value = "<DIR>"))
                End If
            Loop
        End Using
        Return ris
    End Function

    Public Function Download(ByVal SourceFilename As String, ByVal LocalFilename As String, ByVal PermitOverwrite As Boolean) As Boolean
        Try
            ' With an existing file and no overwrite the result is False without contacting the
            ' server, which the caller cannot tell from a failure.
            If File.Exists(LocalFilename) AndAlso Not PermitOverwrite Then Return False
            Dim req As FtpWebRequest = CreaRichiesta(SourceFilename, WebRequestMethods.Ftp.DownloadFile)
            Using resp As WebResponse = req.GetResponse(), fs As New FileStream(LocalFilename, FileMode.Create)
                resp.GetResponseStream().CopyTo(fs)
            End Using
            Return True
        Catch ex As Exception
            MyLog.SystemError("FTPclient", "Download fallito: " & SourceFilename, ex)
            Return False
        End Try
    End Function

    Public Function Upload(ByVal LocalFilename As String, ByVal TargetFilename As String) As Boolean
        Try
            Dim req As FtpWebRequest = CreaRichiesta(TargetFilename, WebRequestMethods.Ftp.UploadFile)
            ' The request stream must be closed, at End Using, before GetResponse. That ends the
            ' transfer, and the reply read next throws if the server refused the file.
            Using fs As FileStream = File.OpenRead(LocalFilename), rs As Stream = req.GetRequestStream()
                fs.CopyTo(rs)
            End Using
            req.GetResponse().Close()
            Return True
        Catch ex As Exception
            MyLog.SystemError("FTPclient", "Upload fallito: " & TargetFilename, ex)
            Return False
        End Try
    End Function

    Public Function FtpDelete(ByVal Filename As String) As Boolean
        Try
            CreaRichiesta(Filename, WebRequestMethods.Ftp.DeleteFile).GetResponse().Close()
            Return True
        Catch ex As Exception
            MyLog.SystemError("FTPclient", "Cancellazione fallita: " & Filename, ex)
            Return False
        End Try
    End Function
End Class

End Namespace
