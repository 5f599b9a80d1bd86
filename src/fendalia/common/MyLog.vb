Namespace fendalia.common
Public Class MyLog

#Region "Private Const"

    Private Const SystemConfigurationFile As String = "ConfigurationFiles\SystemLog4Net.config"
    Private Const UserConfigurationFile As String = "ConfigurationFiles\UserLog4Net.config"

#End Region

#Region "System Message"

    Public Shared Sub SystemDebug(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.Config.XmlConfigurator.Configure(New System.IO.FileInfo(SystemConfigurationFile))
        log4net.LogManager.GetLogger(Chiamante).Debug(Messaggio, Eccezione)
    End Sub

    Public Shared Sub SystemInfo(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.Config.XmlConfigurator.Configure(New System.IO.FileInfo(SystemConfigurationFile))
        log4net.LogManager.GetLogger(Chiamante).Info(Messaggio, Eccezione)
    End Sub

    Public Shared Sub SystemWarnig(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.Config.XmlConfigurator.Configure(New System.IO.FileInfo(SystemConfigurationFile))
        log4net.LogManager.GetLogger(Chiamante).Warn(Messaggio, Eccezione)
    End Sub

    Public Shared Sub SystemError(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.Config.XmlConfigurator.Configure(New System.IO.FileInfo(SystemConfigurationFile))
        log4net.LogManager.GetLogger(Chiamante).Error(Messaggio, Eccezione)
    End Sub

    Public Shared Sub SystemFatal(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.Config.XmlConfigurator.Configure(New System.IO.FileInfo(SystemConfigurationFile))
        log4net.LogManager.GetLogger(Chiamante).Fatal(Messaggio, Eccezione)
    End Sub

#End Region

#Region "User Message"

    Public Shared Sub UserDebug(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.Config.XmlConfigurator.Configure(New System.IO.FileInfo(UserConfigurationFile))
        log4net.LogManager.GetLogger(Chiamante).Debug(Messaggio, Eccezione)
    End Sub

    Public Shared Sub UserInfo(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.Config.XmlConfigurator.Configure(New System.IO.FileInfo(UserConfigurationFile))
        log4net.LogManager.GetLogger(Chiamante).Info(Messaggio, Eccezione)
    End Sub

    Public Shared Sub UserWarnig(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.Config.XmlConfigurator.Configure(New System.IO.FileInfo(UserConfigurationFile))
        log4net.LogManager.GetLogger(Chiamante).Warn(Messaggio, Eccezione)
    End Sub

    Public Shared Sub UserError(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.Config.XmlConfigurator.Configure(New System.IO.FileInfo(UserConfigurationFile))
        log4net.LogManager.GetLogger(Chiamante).Error(Messaggio, Eccezione)
    End Sub

    Public Shared Sub UserFatal(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.Config.XmlConfigurator.Configure(New System.IO.FileInfo(UserConfigurationFile))
        log4net.LogManager.GetLogger(Chiamante).Fatal(Messaggio, Eccezione)
    End Sub

#End Region

End Class
End Namespace
