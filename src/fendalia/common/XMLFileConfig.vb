Imports System.Xml

Namespace fendalia.common
Public Class XMLFileConfig
    Private _StrFile As String
    Private _Doc As XmlDocument

    ''' <summary>
    ''' The file is read once here, and a missing or malformed file throws. XmlResolver is Nothing,
    ''' so no external DTDs or entities are fetched. Reads use this in-memory copy, and each setter
    ''' saves it back to the same path.
    ''' </summary>
    Public Sub New(ByVal StrFile As String)
        _Doc = New XmlDocument
        _Doc.XmlResolver = Nothing
        _StrFile = StrFile
        _Doc.Load(_StrFile)
    End Sub

    Public Function GetSettingDefault(ByVal StrKey As String, ByVal StrDefault As String) As String
        Dim xNode As XmlNode

        ' Settings are add elements under configuration/appSettings matched by their key
        ' attribute; only the first match is used.
        xNode = _Doc.SelectSingleNode("configuration/appSettings/add[@key='" & StrKey & "']")
        If xNode Is Nothing Then
            Return StrDefault
        Else
            Return ReadWithDefault(xNode.Attributes("value").Value, StrDefault)
        End If

    End Function

    ''' <summary>
    ''' A missing key is first created, which already saves the file, then set and saved again. Any
    ''' failure is rethrown with the key and value in the message.
    ''' </summary>
    Public Sub SetSetting(ByVal StrKey As String, ByVal StrValue As String)
        Dim xNode As XmlNode
        Try
            xNode = _Doc.SelectSingleNode("configuration/appSettings/add[@key='" & StrKey & "']")
            If xNode Is Nothing Then
                CreateSetting(StrKey, StrValue)
                xNode = _Doc.SelectSingleNode("configuration/appSettings/add[@key='" & StrKey & "']")
            End If
            xNode.Attributes("value").Value = StrValue
            _Doc.Save(_StrFile)

        Catch ex As Exception
            Throw New Exception("Errore nell'impostazione della proprietà " & StrKey & " con valore " & StrValue, ex)
        End Try

    End Sub

    Public Sub CreateSetting(ByVal StrKey As String, ByVal StrValue As String)
        Dim xSection As XmlNode
        Dim xNode As XmlNode
        Dim xAttr1 As XmlAttribute
        Dim xAttr2 As XmlAttribute

        ' An existing key is left as it is, so calling this twice does not duplicate it. The
        ' appSettings section must already exist.
        xSection = _Doc.SelectSingleNode("configuration/appSettings/add[@key='" & StrKey & "']")
        If xSection Is Nothing Then
            xSection = _Doc.SelectSingleNode("configuration/appSettings")
            xNode = _Doc.CreateNode(XmlNodeType.Element, "add", "")
            xAttr1 = _Doc.CreateAttribute("key")
            xAttr1.Value = StrKey
            xAttr2 = _Doc.CreateAttribute("value")
            xAttr2.Value = StrValue
            xNode.Attributes.Append(xAttr1)
            xNode.Attributes.Append(xAttr2)
            xSection.AppendChild(xNode)
            _Doc.Save(_StrFile)
        End If

    End Sub

    Private Function ReadWithDefault(ByVal StrValue As String, ByVal StrDefault As String) As String
        ' IIf evaluates both arguments and returns Object, which is converted back to String.
        Return IIf(StrValue Is Nothing, StrDefault, StrValue)
    End Function

    Public Function GetNodeDefault(ByVal StrNode As String, ByVal StrKey As String, ByVal StrDefault As String) As String
        Dim xNode As XmlNode

        ' For example, StrNode "mySection" and key "k" select
        ' configuration/mySection/add[@key='k'].
        xNode = _Doc.SelectSingleNode("configuration/" & StrNode & "/add[@key='" & StrKey & "']")
        If xNode Is Nothing Then
            Return StrDefault
        Else
            Return ReadWithDefault(xNode.Attributes("value").Value, StrDefault)
        End If

    End Function

    ''' <summary>
    ''' Unlike SetSetting, a missing key is not created; it raises an exception and nothing is
    ''' saved.
    ''' </summary>
    Public Sub SetNodeValue(ByVal StrNode As String, ByVal StrKey As String, ByVal StrValue As String)
        Dim xNode As XmlNode

        xNode = _Doc.SelectSingleNode("configuration/" & StrNode & "/add[@key='" & StrKey & "']")
        If xNode Is Nothing Then
            Throw New Exception("Impostazione " & StrKey & " mancante nella sezione " & StrNode)
        End If
        xNode.Attributes("value").Value = StrValue
        _Doc.Save(_StrFile)

    End Sub

End Class
End Namespace
