#Region "IMPORT"

Imports Microsoft.Win32
Imports System.ServiceProcess
Imports Scontistica.fendalia.common

#End Region

Module MSDTC

    ''' <summary>
    ''' Procedura di settaggio del servizio di monitoraggio delle transazioni
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ConfigMSDTCSettings()
        ' Each registry key is opened twice, once read-only for checking and once writable for
        ' changes. Both variables are reused for the Security subkey and closed in Finally.
        Dim MSDTCKeyRead As RegistryKey = Nothing
        Dim MSDTCKeyWrite As RegistryKey = Nothing
        Try
            MSDTCKeyRead = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\MSDTC", False)
            MSDTCKeyWrite = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\MSDTC", True)

            '' AllowOnlySecureRpcCalls
            Dim RestartService As Boolean = False
            ' A missing value reads as 0. An absent AllowOnlySecureRpcCalls is therefore written
            ' as 1, while an absent FallbackToUnsecureRPCIfNecessary or TurnOffRpcSecurity is left
            ' absent.
            Dim iAllowOnlySecureRpcCalls As Integer = MSDTCKeyRead.GetValue("AllowOnlySecureRpcCalls", 0)
            If iAllowOnlySecureRpcCalls = 0 Then
                MSDTCKeyWrite.SetValue("AllowOnlySecureRpcCalls", 1)
                ' Any write sets RestartService, so that the service is restarted below instead of
                ' only being started.
                RestartService = True
            End If

            '' FallbackToUnsecureRPCIfNecessary
            Dim iFallbackToUnsecureRPCIfNecessary As Integer = MSDTCKeyRead.GetValue("FallbackToUnsecureRPCIfNecessary", 0)
            If iFallbackToUnsecureRPCIfNecessary = 1 Then
                MSDTCKeyWrite.SetValue("FallbackToUnsecureRPCIfNecessary", 0)
                RestartService = True
            End If

            '' TurnOffRpcSecurity
            Dim iTurnOffRpcSecurity As Integer = MSDTCKeyRead.GetValue("TurnOffRpcSecurity", 0)
            If iTurnOffRpcSecurity = 1 Then
                MSDTCKeyWrite.SetValue("TurnOffRpcSecurity", 0)
                RestartService = True
            End If

            ' The first pair is closed before the variables are reassigned to the Security subkey;
            ' otherwise those handles would stay open.
            MSDTCKeyRead.Close()
            MSDTCKeyWrite.Close()

            MSDTCKeyRead = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\MSDTC\Security", False)
            MSDTCKeyWrite = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\MSDTC\Security", True)

            '' "NetworkDtcAccess"
            Dim iNetworkDtcAccess As Integer = MSDTCKeyRead.GetValue("NetworkDtcAccess", 0)
            ' All four network access flags follow the same rule: only a 0 or missing value is
            ' rewritten to 1.
            If iNetworkDtcAccess = 0 Then
                MSDTCKeyWrite.SetValue("NetworkDtcAccess", 1)
                RestartService = True
            End If

            '' "NetworkDtcAccessINbound"
            Dim iNetworkDtcAccessINbound As Integer = MSDTCKeyRead.GetValue("NetworkDtcAccessINbound", 0)
            If iNetworkDtcAccessINbound = 0 Then
                MSDTCKeyWrite.SetValue("NetworkDtcAccessINbound", 1)
                RestartService = True
            End If

            '' "NetworkDtcAccessOutbound"
            Dim iNetworkDtcAccessOutbound As Integer = MSDTCKeyRead.GetValue("NetworkDtcAccessOutbound", 0)
            If iNetworkDtcAccessOutbound = 0 Then
                MSDTCKeyWrite.SetValue("NetworkDtcAccessOutbound", 1)
                RestartService = True
            End If

            '' "NetworkDtcAccessTransactions"
            Dim iNetworkDtcAccessTransactions As Integer = MSDTCKeyRead.GetValue("NetworkDtcAccessTransactions", 0)
            If iNetworkDtcAccessTransactions = 0 Then
                MSDTCKeyWrite.SetValue("NetworkDtcAccessTransactions", 1)
                RestartService = True
            End If

            ' When no value changed, the service is only started if it is not already running.
            If RestartService Then
                MyLog.SystemInfo("MSDTC ", "Riavvio il servizio")
                RestartMSDTCService()
            Else
                RunMSDTCService()
            End If
        Catch ex As Exception
            ' Any failure ends up here and is not rethrown. This includes a missing MSDTC or
            ' Security key (OpenSubKey returns Nothing and GetValue then fails) and denied write
            ' access. The failure is shown to the user and logged.
            frmMsgBox.MostraMessaggio("Servizio MSDTC non disponibile. " + _
                            "Impossibile collegarsi al supporto dati.", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si, Nothing, Nothing)
            MyLog.SystemError("MSDTC ", "Errore nella scrittura del registro!", ex)
        Finally
            ' Keys are checked for Nothing because OpenSubKey may have returned Nothing, or may
            ' not have been called, before the failure.
            If MSDTCKeyRead IsNot Nothing Then MSDTCKeyRead.Close()
            If MSDTCKeyWrite IsNot Nothing Then MSDTCKeyWrite.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Procedura di riavvio del servizio di monitoraggio delle transazioni
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RestartMSDTCService()
        ' When the service is running but cannot be stopped, or is in a pending state, it is left
        ' as it is.
        Try
            Using MSDTCService As ServiceController = New ServiceController("MSDTC")
                If MSDTCService.Status = ServiceControllerStatus.Running Then
                    If MSDTCService.CanStop Then
                        MSDTCService.Stop()
                        ' This wait has no timeout, so the call blocks until the service reports
                        ' Stopped.
                        MSDTCService.WaitForStatus(ServiceControllerStatus.Stopped)

                        MSDTCService.Start()
                        ' WaitForStatus throws if Running is not reached within 3 seconds. That
                        ' exception is caught and logged below like any other.
                        MSDTCService.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(3))

                    End If
                ElseIf MSDTCService.Status = ServiceControllerStatus.Stopped Then
                    MSDTCService.Start()
                    MSDTCService.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(3))
                End If
            End Using
        Catch ex As Exception
            MyLog.SystemError("MSDTC ", "Error Restarting MSDTC Service", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Procedura di partenza del servizio di monitoraggio delle transazioni
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RunMSDTCService()
        Try
            Using MSDTCService As ServiceController = New ServiceController("MSDTC")
                ' Any status other than Running, including pending states, leads to a Start call.
                ' Failures, and the 3-second wait timing out, are only logged, so the caller
                ' continues.
                If MSDTCService.Status <> ServiceControllerStatus.Running Then
                    MSDTCService.Start()
                    MSDTCService.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(3))
                End If
            End Using
        Catch ex As Exception
            MyLog.SystemError("MSDTC ", "Errore nell'avvio MSDTC Service", ex)
        End Try
    End Sub

End Module
