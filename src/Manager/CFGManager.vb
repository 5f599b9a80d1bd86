' Holds the program's general settings in shared fields that are loaded from and saved to
' ConfigurationFiles\Generale.xml under the startup folder. caricaImpostazioni reads each setting
' once and uses a default for any missing key. It must run before the getters are used, because
' they only return the cached fields. Each persisted setter writes its value to the XML file
' through a new XMLFileConfig and then updates the cached field. Activated is kept only in memory
' and is reset to False on each load.
Imports Scontistica.fendalia.common
Namespace Manager
Public Class CFGManager
    Private Shared mModalita As String
    Public Shared Property Modalita() As String
        Set(ByVal Value As String)
            Dim cfg As fendalia.common.XMLFileConfig
            ' A new XMLFileConfig is opened on every assignment, so each write goes directly to
            ' the file instead of through a shared object; every persisted setter below follows
            ' the same pattern.
            cfg = New fendalia.common.XMLFileConfig(Application.StartupPath & "\ConfigurationFiles\Generale.xml")
            cfg.SetSetting("Modalita", Value)
            ' The field is updated only after SetSetting returns, so a write that throws leaves
            ' the cached value unchanged.
            mModalita = Value
            cfg = Nothing
        End Set
        Get
            Return mModalita
        End Get
    End Property
    Private Shared mChiaveCript As String
    Public Shared Property ChiaveCript() As String
        Set(ByVal Value As String)
            Dim cfg As XMLFileConfig
            cfg = New XMLFileConfig(Application.StartupPath & "\ConfigurationFiles\Generale.xml")
            cfg.SetSetting("ChiaveCript", Value)
            mChiaveCript = Value
            cfg = Nothing
        End Set
        Get
            Return mChiaveCript
        End Get
    End Property
    Private Shared mIDNegozio As String
    Public Shared Property IDNegozio() As String
        Set(ByVal Value As String)
            Dim cfg As XMLFileConfig
            cfg = New XMLFileConfig(Application.StartupPath & "\ConfigurationFiles\Generale.xml")
            cfg.SetSetting("IDNegozio", Value)
            mIDNegozio = Value
            cfg = Nothing
        End Set
        Get
            Return mIDNegozio
        End Get
    End Property
    Private Shared mFilesSrcPath As String
    Public Shared Property FilesSrcPath() As String
        Set(ByVal Value As String)
            Dim cfg As fendalia.common.XMLFileConfig
            cfg = New fendalia.common.XMLFileConfig(Application.StartupPath & "\ConfigurationFiles\Generale.xml")
            cfg.SetSetting("FilesSrcPath", Value)
            mFilesSrcPath = Value
            cfg = Nothing
        End Set
        Get
            Return mFilesSrcPath
        End Get
    End Property
    Private Shared mFilesDestPath As String
    Public Shared Property FilesDestPath() As String
        Set(ByVal Value As String)
            Dim cfg As fendalia.common.XMLFileConfig
            cfg = New fendalia.common.XMLFileConfig(Application.StartupPath & "\ConfigurationFiles\Generale.xml")
            cfg.SetSetting("FilesDestPath", Value)
            mFilesDestPath = Value
            cfg = Nothing
        End Set
        Get
            Return mFilesDestPath
        End Get
    End Property
    Private Shared mFTPPath As String
    Public Shared Property FTPPath() As String
        Set(ByVal Value As String)
            Dim cfg As fendalia.common.XMLFileConfig
            cfg = New fendalia.common.XMLFileConfig(Application.StartupPath & "\ConfigurationFiles\Generale.xml")
            cfg.SetSetting("FTPPath", Value)
            mFTPPath = Value
            cfg = Nothing
        End Set
        Get
            Return mFTPPath
        End Get
    End Property
    Private Shared mFTPPassword As String
    Public Shared Property FTPPassword() As String
        Set(ByVal Value As String)
            Dim cfg As fendalia.common.XMLFileConfig
            cfg = New fendalia.common.XMLFileConfig(Application.StartupPath & "\ConfigurationFiles\Generale.xml")
            cfg.SetSetting("FTPPassword", Value)
            mFTPPassword = Value
            cfg = Nothing
        End Set
        Get
            Return mFTPPassword
        End Get
    End Property
    Private Shared mGiorniDiSincronizzazione As Integer
    Public Shared Property GiorniDiSincronizzazione() As Integer
        Set(ByVal Value As Integer)
            Dim cfg As fendalia.common.XMLFileConfig
            cfg = New fendalia.common.XMLFileConfig(Application.StartupPath & "\ConfigurationFiles\Generale.xml")
            ' The Integer is stored as text, and caricaImpostazioni converts it back with CType,
            ' which throws if the stored text is not a whole number.
            cfg.SetSetting("GiorniDiSincronizzazione", CStr(Value))
            mGiorniDiSincronizzazione = Value
            cfg = Nothing
        End Set
        Get
            Return mGiorniDiSincronizzazione
        End Get
    End Property
    Private Shared mDataUltimaSincServer As DateTime
    Public Shared Property DataUltimaSincServer() As Date
        Set(ByVal Value As Date)
            Dim cfg As fendalia.common.XMLFileConfig
            cfg = New fendalia.common.XMLFileConfig(Application.StartupPath & "\ConfigurationFiles\Generale.xml")
            ' CStr formats the date with the current culture, and caricaImpostazioni parses it
            ' with CDate under the culture in effect at load time, so a file written under one
            ' culture may read differently under another.
            cfg.SetSetting("DataUltimaSincServer", CStr(Value))
            mDataUltimaSincServer = Value
            cfg = Nothing
        End Set
        Get
            Return mDataUltimaSincServer
        End Get
    End Property
    Private Shared mDataUltimaImportClient As DateTime
    Public Shared Property DataUltimaImportClient() As Date
        Set(ByVal Value As Date)
            Dim cfg As fendalia.common.XMLFileConfig
            cfg = New fendalia.common.XMLFileConfig(Application.StartupPath & "\ConfigurationFiles\Generale.xml")
            cfg.SetSetting("DataUltimaImportClient", CStr(Value))
            mDataUltimaImportClient = Value
            cfg = Nothing
        End Set
        Get
            Return mDataUltimaImportClient
        End Get
    End Property
    Private Shared mDataUltimaExportClient As DateTime
    Public Shared Property DataUltimaExportClient() As Date
        Set(ByVal Value As Date)
            Dim cfg As fendalia.common.XMLFileConfig
            cfg = New fendalia.common.XMLFileConfig(Application.StartupPath & "\ConfigurationFiles\Generale.xml")
            cfg.SetSetting("DataUltimaExportClient", CStr(Value))
            mDataUltimaExportClient = Value
            cfg = Nothing
        End Set
        Get
            Return mDataUltimaExportClient
        End Get
    End Property
    ''' <summary>
    ''' Loaded with Long.TryParse, so a non-numeric value in the file becomes 0 instead of raising
    ''' an error as the Integer settings do.
    ''' </summary>
    Private Shared mActivationKey As Long
    Public Shared Property ActivationKey() As Long
        Set(ByVal Value As Long)
            Dim cfg As fendalia.common.XMLFileConfig
            cfg = New fendalia.common.XMLFileConfig(Application.StartupPath & "\ConfigurationFiles\Generale.xml")
            cfg.SetSetting("ActivationKey", CStr(Value))
            mActivationKey = Value
            cfg = Nothing
        End Set
        Get
            Return mActivationKey
        End Get
    End Property
    Private Shared mPercentualeSconto As Integer
    Public Shared Property PercentualeSconto() As Integer
        Set(ByVal Value As Integer)
            Dim cfg As fendalia.common.XMLFileConfig
            cfg = New fendalia.common.XMLFileConfig(Application.StartupPath & "\ConfigurationFiles\Generale.xml")
            cfg.SetSetting("PercentualeSconto", CStr(Value))
            mPercentualeSconto = Value
            cfg = Nothing
        End Set
        Get
            Return mPercentualeSconto
        End Get
    End Property
    ''' <summary>
    ''' Kept only in memory: the setter writes nothing to the file, and caricaImpostazioni resets it
    ''' to False.
    ''' </summary>
    Private Shared mActivated As Boolean
    Public Shared Property Activated() As Boolean
        Set(ByVal Value As Boolean)
            mActivated = Value
        End Set
        Get
            Return mActivated
        End Get
    End Property

    ''' <summary>
    ''' Reads every setting from Generale.xml into the cached fields and falls back to the given
    ''' default when a key is absent. Most assignments go straight to the private fields, so they do
    ''' not write back to the file.
    ''' </summary>
    Public Shared Sub caricaImpostazioni()
        Dim cfg As fendalia.common.XMLFileConfig
        Dim actKey As Long
        cfg = New fendalia.common.XMLFileConfig(Application.StartupPath & "\ConfigurationFiles\Generale.xml")
        mModalita = cfg.GetSettingDefault("Modalita", "SERVER")
        ' Unlike its neighbours, this line goes through the ChiaveCript property, so its setter
        ' also writes the value read here (or the default) back to Generale.xml.
        ChiaveCript = cfg.GetSettingDefault("ChiaveCript", "<CRYPT_KEY_DEFAULT>")
        mIDNegozio = cfg.GetSettingDefault("IDNegozio", "SERVER")
        mFilesSrcPath = cfg.GetSettingDefault("FilesSrcPath", "c:\NegoziCS_IN\")
        mFilesDestPath = cfg.GetSettingDefault("FilesDestPath", "c:\NegoziCS_OUT\")
        mFTPPath = cfg.GetSettingDefault("FTPPath", "ftp://ftp.negozi-sync.example/")
        mFTPPassword = cfg.GetSettingDefault("FTPPassword", "<FTP_PASSWORD>")
        ' CType on a non-numeric string throws, which stops loading here and leaves the remaining
        ' fields at their previous values.
        mGiorniDiSincronizzazione = CType(cfg.GetSettingDefault("GiorniDiSincronizzazione", "30"), Integer)

        ' mChiaveCript is assigned again here, so this later read is the value the field holds
        ' once loading finishes.
        mChiaveCript = cfg.GetSettingDefault("ChiaveCript", "<CRYPT_KEY_FALLBACK>")

        ' The default 01/01/2000 is the same date whether the culture reads the day or the month
        ' first, so a missing key always yields 1 January 2000.
        mDataUltimaSincServer = CDate(cfg.GetSettingDefault("DataUltimaSincServer", "01/01/2000"))
        mDataUltimaImportClient = CDate(cfg.GetSettingDefault("DataUltimaImportClient", "01/01/2000"))
        mDataUltimaExportClient = CDate(cfg.GetSettingDefault("DataUltimaExportClient", "01/01/2000"))
        mPercentualeSconto = CType(cfg.GetSettingDefault("PercentualeSconto", "30"), Integer)

        ' Example: a stored 12345 becomes 12345, while 12a45 or a number outside the Long range
        ' fails TryParse and leaves the key at 0.
        If Long.TryParse(cfg.GetSettingDefault("ActivationKey", "0"), actKey) = True Then
            mActivationKey = actKey
        Else
            mActivationKey = 0
        End If

        mActivated = False

        cfg = Nothing
    End Sub
End Class
End Namespace
