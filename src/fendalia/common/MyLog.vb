Namespace fendalia.common
''' <summary>
''' Sends messages to one of two separate log4net repositories, System and User. Every method uses
''' the Chiamante text as the logger name, so levels and appenders can be set per caller in each
''' configuration file.
''' </summary>
Public Class MyLog

#Region "Private Const"

    Private Const SystemConfigurationFile As String = "ConfigurationFiles\SystemLog4Net.config"
    Private Const UserConfigurationFile As String = "ConfigurationFiles\UserLog4Net.config"

    ' Each configuration has a repository of its own, configured once from the program's folder,
    ' so system and user messages never go through the other one's appenders.
    Private Shared ReadOnly SystemRepository As String = CreaRepository("System", SystemConfigurationFile)
    Private Shared ReadOnly UserRepository As String = CreaRepository("User", UserConfigurationFile)

    ''' <summary>
    ''' Creates the named repository, configures it from the file in the application's startup
    ''' folder, and returns the name that the logging methods pass to GetLogger. The shared fields
    ''' run this once, when MyLog is first used.
    ''' </summary>
    Private Shared Function CreaRepository(ByVal Nome As String, ByVal ConfigurationFile As String) As String
        log4net.Config.XmlConfigurator.Configure(log4net.LogManager.CreateRepository(Nome), New System.IO.FileInfo(Application.StartupPath & "\" & ConfigurationFile))
        Return Nome
    End Function

#End Region

#Region "System Message"

    Public Shared Sub SystemDebug(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        ' Passing Nothing as Eccezione logs the message alone. Whether it is written at all
        ' depends on the level set in SystemLog4Net.config.
        log4net.LogManager.GetLogger(SystemRepository, Chiamante).Debug(Messaggio, Eccezione)
    End Sub

    Public Shared Sub SystemInfo(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.LogManager.GetLogger(SystemRepository, Chiamante).Info(Messaggio, Eccezione)
    End Sub

    Public Shared Sub SystemWarnig(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.LogManager.GetLogger(SystemRepository, Chiamante).Warn(Messaggio, Eccezione)
    End Sub

    Public Shared Sub SystemError(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        ' When an exception is passed, log4net writes it after the message as the configured
        ' layout allows.
        log4net.LogManager.GetLogger(SystemRepository, Chiamante).Error(Messaggio, Eccezione)
    End Sub

    Public Shared Sub SystemFatal(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.LogManager.GetLogger(SystemRepository, Chiamante).Fatal(Messaggio, Eccezione)
    End Sub

#End Region

#Region "User Message"

    ''' <summary>
    ''' The User methods mirror the System ones but write through the repository configured from
    ''' UserLog4Net.config.
    ''' </summary>
    Public Shared Sub UserDebug(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.LogManager.GetLogger(UserRepository, Chiamante).Debug(Messaggio, Eccezione)
    End Sub

    Public Shared Sub UserInfo(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.LogManager.GetLogger(UserRepository, Chiamante).Info(Messaggio, Eccezione)
    End Sub

    Public Shared Sub UserWarnig(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.LogManager.GetLogger(UserRepository, Chiamante).Warn(Messaggio, Eccezione)
    End Sub

    Public Shared Sub UserError(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        log4net.LogManager.GetLogger(UserRepository, Chiamante).Error(Messaggio, Eccezione)
    End Sub

    Public Shared Sub UserFatal(ByVal Chiamante As String, ByVal Messaggio As String, Optional Eccezione As Exception = Nothing)
        ' Fatal is the highest log4net level, so it passes any threshold below Off.
        log4net.LogManager.GetLogger(UserRepository, Chiamante).Fatal(Messaggio, Eccezione)
    End Sub

#End Region

End Class
End Namespace
