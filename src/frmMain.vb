' Runs a discount-voucher desk in one of two modes read from CFGManager.Modalita, SERVER or
' CLIENT. At the till, a scanned barcode is looked up in the Sconto table and checked for use,
' expiry and repeats. Accepted vouchers gather in lstBuoni with a running total and are all marked
' as used in one transaction on confirmation. Export has SyncManager produce each store's files
' and uploads them through FilesManager; import downloads them, loads them as DataTables into
' Insieme and Sconto, then deletes the local files and the remote DataSync.zip. The server handles
' every store in the Negozio table and a client only its own IDNegozio, while Timer1 runs the same
' export and import without messages inside fixed minute windows each hour.
Imports System.Data.Common
Imports Scontistica.Manager
Imports Scontistica.fendalia.common
Imports log4net

Public Class frmMain

    Public RemotePath As String = "http://updates.example/UpdatesFolder/Scontistica" 'Inserire l'indirizzo del WebServer che contiene il "Version.txt"
    ''' <summary>
    ''' Passed to AutoUpdate together with RemotePath when the form is first shown.
    ''' </summary>
    Public RemoteIPPing As String = "http://ping.example"

    ''' <summary>
    ''' Bracketed, comma-separated list of the Sconto IDs chosen for printing, rebuilt by
    ''' btnStampa_Click and handed to frmStampa.CaricaReport; it keeps its last value after the
    ''' print dialog closes.
    ''' </summary>
    Public strListaID As String

    ''' <summary>
    ''' One scanned voucher waiting for confirmation, holding the ID, Valore, DataScadenza and Note
    ''' of its Sconto row; UsaSconto creates it and grdBuoni shows it.
    ''' </summary>
    Private Class Buono
        Public Property ID As Integer
        Public Property Valore As Decimal
        Public Property DataScadenza As Date
        Public Property Note As String

        Public Sub New(appID As Integer, appValore As Decimal, appDataScadenza As Date, appNote As String)
            Me.ID = appID
            Me.Valore = appValore
            Me.DataScadenza = appDataScadenza
            Me.Note = appNote
        End Sub
    End Class


    ''' <summary>
    ''' Its esportaDati produces, for one store, the list of files that the export routines then
    ''' upload.
    ''' </summary>
    Private WithEvents SM As New Manager.SyncManager
    ''' <summary>
    ''' Replaced by a new FilesManager on FilesSrcPath and FTPPath at the start of every export,
    ''' download and import, so each run uses the paths current at that moment.
    ''' </summary>
    Private fm As FilesManager
    Private mlngPercentualeSconto As Integer
    ''' <summary>
    ''' Vouchers scanned since the last confirmation; bound to grdBuoni, summed by CaricaImporti,
    ''' and replaced by a new empty list once cmdConfermaSconto succeeds.
    ''' </summary>
    Private lstBuoni As List(Of Buono)

    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The dialog opens only when Ctrl, Shift and Alt are all held down together with I.
        If e.Control And e.Shift And e.Alt And e.KeyCode = Keys.I Then
            frmImpostazioniServer.ShowDialog()
        End If
    End Sub

    Private Sub frmMain_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        init()
    End Sub

    Private Sub init()
        fendalia.common.SQLDatabase.ConnectionString = My.Settings.ConnectionString
        ' The mode test below reads CFGManager.Modalita, so the settings must be loaded before it
        ' runs.
        CFGManager.caricaImpostazioni()
        CaricaGriglia()
        ' Bound once here; code that adds to the list must then call grdBuoni.Refetch, since a
        ' List(Of T) raises no change notice for the grid.
        lstBuoni = New List(Of Buono)
        grdBuoni.DataSource = lstBuoni

        ' This test is case-sensitive, like those in ComandoEsporta and Timer1_Tick, while the
        ' import and export routines upper-case the mode first.
        If (CFGManager.Modalita = "SERVER") Then
            tabGestione.Enabled = True
            tabScarico.Enabled = True
        Else
            ' A client cannot manage voucher sets and opens straight on the redemption tab.
            tabGestione.Enabled = False
            tabScarico.Enabled = True
            tabScarico.Selected = True
        End If
    End Sub

    Private Sub btnCreaSconti_Click(sender As System.Object, e As System.EventArgs) Handles btnCreaSconti.Click
        ' Shown modally, so the grids reload only after the dialog closes and then include
        ' whatever it created.
        Dim frmInsieme As New frmCreaInsieme
        frmInsieme.ShowDialog(Me)
        CaricaGriglia()
    End Sub

    Private Sub CaricaGriglia()
        ' Refills both tables of ScontisticaDataSet from the database for the management grids.
        InsiemeTableAdapter.Fill(ScontisticaDataSet.Insieme)
        ScontoTableAdapter.Fill(ScontisticaDataSet.Sconto)
    End Sub

    ''' <summary>
    ''' Client export: reads the configured store, has SyncManager produce its files and uploads
    ''' them with TipoChiamante.Client. The outcome goes to a message box, or to the system log when
    ''' blnVisualizzaMessaggio is False.
    ''' </summary>
    Private Sub EsportazioneNegozio(ByRef blnVisualizzaMessaggio As Boolean)
        Dim dbc As DbCommand
        Dim dblln As DbDataReader = Nothing
        Try
            Dim objNM As New NegoziManager
            Dim lstNegozi As List(Of String)
            Dim Negozio As NegoziManager.Negozio
            Dim blnPassed As Boolean = True

            dbc = MyCastDB.NuovoCommand("SELECT IDNegozio FROM Negozio", fendalia.common.SQLDatabase.getDefaultOpenConnection)
            dblln = dbc.ExecuteReader


            fm = New FilesManager(CFGManager.FilesSrcPath, CFGManager.FTPPath)

            Cursor.Current = Cursors.WaitCursor
            Dim dateInizioEsportDB As Date
            Dim dateInizioEsportFTP As Date
            dateInizioEsportDB = Now
            Dim dateInizioEsportClient As Date = Now


            ' Only CLIENT does any work; under any other upper-cased mode nothing is exported,
            ' blnPassed stays True and success is reported.
            Select Case CFGManager.Modalita.ToUpper
                Case "CLIENT"
                    Dim intEsportCount As Integer = 1
                    ' leggiNegozio sits outside the inner Try, so a failure here goes straight to
                    ' the outer Catch.
                    Negozio = objNM.leggiNegozio(CFGManager.IDNegozio)
                    Try
                        lstNegozi = SM.esportaDati(Negozio, False)
                        dateInizioEsportFTP = Now
                        ' A False return from the upload counts as a failure just like an
                        ' exception, and neither skips the report step below.
                        If Not fm.putFTPFiles(lstNegozi, Negozio, FilesManager.TipoChiamante.Client) Then
                            blnPassed = False
                            MyLog.UserError("viewExport", "Impossibile esportare i dati in FTP per il negozio " & Negozio.Cliente & ".")
                        End If

                    Catch ex As Exception
                        blnPassed = False
                        MyLog.UserError("viewExport", "Errore nell'esportazione dei dati per il negozio " & Negozio.Cliente & ".", ex)
                    End Try

            End Select

            If Not blnPassed Then
                If blnVisualizzaMessaggio Then
                    frmMsgBox.MostraMessaggio("Errore nell'esportazione dei dati in FTP!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
                Else
                    MyLog.SystemError("EsportazioneNegozio", "Errore nell'esportazione dei dati in FTP!")
                End If
            Else
                If blnVisualizzaMessaggio Then
                    frmMsgBox.MostraMessaggio("Esportazione completata con successo!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
                Else
                    MyLog.SystemInfo("EsportazioneNegozio", "Esportazione completata con successo!")
                End If
            End If

        Catch ex As Exception
            ' Errors that reach this Catch are always shown in a box, whatever
            ' blnVisualizzaMessaggio says, and they are not rethrown.
            frmMsgBox.MostraMessaggio("Importazione fallita: " & ex.Message, frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
            MyLog.SystemError("EsportazioneNegozio", "Importazione fallita!", ex)
        Finally
            Cursor.Current = Cursors.Default
            ' Close is wrapped because dblln is still Nothing if the command failed before
            ' ExecuteReader returned.
            Try
                dblln.Close()
            Catch ex As Exception
            End Try
            dblln = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Server export: walks every store ID in the Negozio table, exports each one and uploads it
    ''' with TipoChiamante.Server, and goes on after a store fails so the other stores still get
    ''' their files.
    ''' </summary>
    Private Sub EsportazioneCompleta(ByVal blnVisualizzaMessaggio As Boolean)
        Dim dbc As DbCommand
        Dim dblln As DbDataReader = Nothing
        Try
            Dim objNM As New NegoziManager
            Dim lstNegozi, lstNegoziFinale As List(Of String)
            Dim Negozio As NegoziManager.Negozio
            Dim blnPassed As Boolean = True

            dbc = MyCastDB.NuovoCommand("SELECT IDNegozio FROM Negozio", fendalia.common.SQLDatabase.getDefaultOpenConnection)
            dblln = dbc.ExecuteReader


            fm = New FilesManager(CFGManager.FilesSrcPath, CFGManager.FTPPath)

            Cursor.Current = Cursors.WaitCursor
            Dim dateInizioEsportDB As Date
            Dim dateInizioEsportFTP As Date
            dateInizioEsportDB = Now
            Dim dateInizioEsportClient As Date = Now


            Select Case CFGManager.Modalita.ToUpper
                Case "CLIENT"
                Case "SERVER"
                    lstNegoziFinale = New List(Of String)
                    ' The IDs are copied into a list and the reader is closed before the loop, so
                    ' the reader is not held open while each store is exported.
                    Do While dblln.Read
                        lstNegoziFinale.Add(dblln.GetString(0))
                    Loop
                    dblln.Close()

                    If lstNegoziFinale.Count = 0 Then
                        ' This box appears even when blnVisualizzaMessaggio is False; the Return
                        ' still runs Finally, whose Close has its own Try.
                        frmMsgBox.MostraMessaggio("Nessun negozio da esportare.", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
                        Return
                    End If
                    Dim intEsportCount As Integer = 1
                    Dim intEsportTotal As Integer = lstNegoziFinale.Count + 1

                    For Each strCodiceNegozio In lstNegoziFinale
                        ' leggiNegozio is outside the per-store Try, so a failure here ends the
                        ' whole loop through the outer Catch instead of skipping one store.
                        Negozio = objNM.leggiNegozio(strCodiceNegozio)
                        Try
                            lstNegozi = SM.esportaDati(Negozio, False)
                            dateInizioEsportFTP = Now
                            If Not fm.putFTPFiles(lstNegozi, Negozio, FilesManager.TipoChiamante.Server) Then
                                blnPassed = False
                                MyLog.UserError("viewExport", "Impossibile esportare i dati in FTP per il negozio " & Negozio.Cliente & ".")
                            End If

                        Catch ex As Exception
                            blnPassed = False
                            ' Per-store errors show a critical MsgBox with the inner exception's
                            ' message when there is one, whatever blnVisualizzaMessaggio says, and
                            ' then the loop moves on to the next store.
                            MsgBox(If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message), MsgBoxStyle.Critical)
                            MyLog.UserError("viewExport", "Errore nell'esportazione dei dati per il negozio " & Negozio.Cliente & ".", ex)
                        End Try
                        intEsportCount += 1
                    Next
            End Select

            ' A single failed store is enough to report the whole export as failed.
            If Not blnPassed Then
                If blnVisualizzaMessaggio Then
                    frmMsgBox.MostraMessaggio("Errore nell'esportazione dei dati in FTP!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
                Else
                    MyLog.SystemError("EsportazioneCompleta", "Errore nell'esportazione dei dati in FTP!")
                End If
            Else
                If blnVisualizzaMessaggio Then
                    frmMsgBox.MostraMessaggio("Esportazione completata con successo!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
                Else
                    MyLog.SystemInfo("EsportazioneCompleta", "Esportazione completata con successo!")
                End If
            End If

        Catch ex As Exception
            ' Unlike EsportazioneNegozio, a silent run rethrows here, so Timer1_Tick logs the
            ' failure and does not update DataUltimaSincServer, and the next tick inside the
            ' window tries again.
            If blnVisualizzaMessaggio Then
                frmMsgBox.MostraMessaggio("Importazione fallita: " & ex.Message, frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
            Else
                Throw New Exception("Importazione fallita!", ex)
            End If
        Finally
            Cursor.Current = Cursors.Default
            Try
                ' Close is wrapped because dblln is Nothing if the command failed before
                ' ExecuteReader returned.
                dblln.Close()
            Catch ex As Exception
            End Try
            dblln = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the import files from FTP for every store on a server, or only for the own store on
    ''' a client. It stops with a message when nothing arrived and otherwise hands over to importa.
    ''' Every error is caught in this method and never passed to the caller; with
    ''' blnVisualizzaMessaggio False the errors reach only the log.
    ''' </summary>
    Private Sub download(ByVal blnVisualizzaMessaggio As Boolean)
        Dim blnErrori As Boolean = False
        Dim dblln As DbDataReader = Nothing
        Try
            fm = New FilesManager(CFGManager.FilesSrcPath, CFGManager.FTPPath)
            Dim dateInizioExportFTP As Date
            Dim dateInizioExportDB As Date
            Dim dateInizioExportClient As Date
            Dim lstFiles As List(Of String) = Nothing
            Dim lstFilesFinale As New List(Of String)
            Dim blnStop As Boolean
            Dim objNM As New NegoziManager
            Dim objNegozio As NegoziManager.Negozio
            Dim dbc As DbCommand
            Dim blnNessunDato As Boolean
            Dim lstNegozi As List(Of String)

            dbc = MyCastDB.NuovoCommand("SELECT IDNegozio FROM Negozio", fendalia.common.SQLDatabase.getDefaultOpenConnection)
            dblln = dbc.ExecuteReader
            blnNessunDato = False
            dateInizioExportFTP = Now
            dateInizioExportDB = Now

            Me.Cursor = Cursors.WaitCursor
            If (CFGManager.Modalita.ToUpper = "SERVER") Then
                lstNegozi = New List(Of String)
                ' The IDs are copied out and the reader is closed before any download begins.
                Do While dblln.Read
                    lstNegozi.Add(dblln.GetString(0))
                Loop
                dblln.Close()


                Dim intImportCount As Integer = 1
                Dim intImportTotal As Integer = 3 * lstNegozi.Count + 1

                For Each strCodiceNegozio As String In lstNegozi
                    Try
                        ' Reading the store and downloading its files share one Try, so either
                        ' failure sets blnErrori and the loop goes on with the next store.
                        objNegozio = objNM.leggiNegozio(strCodiceNegozio)
                        dateInizioExportFTP = Now
                        lstFiles = fm.getFTPFiles(objNegozio, FilesManager.TipoChiamante.Server)
                    Catch ex As Exception
                        blnErrori = True
                        MyLog.SystemError("download", "Errore nel download dei files da FTP per il negozio " & strCodiceNegozio, ex)
                        MyLog.UserError("download", "Errore nel download dei files da FTP per il negozio " & strCodiceNegozio)
                    End Try

                    ' Nothing and an empty list both mean that this store has no files.
                    blnStop = (lstFiles Is Nothing OrElse lstFiles.Count = 0)

                    If Not blnStop Then
                        lstFilesFinale.AddRange(lstFiles)
                    End If
                    ' Reset after each store, so a store whose download threw counts as empty
                    ' instead of reusing the previous store's list.
                    lstFiles = Nothing


                    intImportCount += 1
                Next
            Else
                Try
                    objNegozio = objNM.leggiNegozio(CFGManager.IDNegozio)
                    dateInizioExportFTP = Now
                    lstFiles = fm.getFTPFiles(objNegozio, FilesManager.TipoChiamante.Client)
                Catch ex As Exception
                    blnErrori = True
                    MyLog.SystemError("download", "Errore nel download dei files da FTP", ex)
                    MyLog.UserError("download", "Errore nel download dei files da FTP")
                End Try

                blnStop = (lstFiles Is Nothing OrElse lstFiles.Count = 0)

                If Not blnStop Then
                    lstFilesFinale.AddRange(lstFiles)
                End If
                lstFiles = Nothing
            End If

            ' Only the total over all stores matters: with three stores, two returning nothing and
            ' one returning two files, the combined list holds two entries and blnNessunDato is
            ' False.
            blnNessunDato = (lstFilesFinale Is Nothing OrElse lstFilesFinale.Count = 0)
            lstFilesFinale = Nothing

            If blnNessunDato Then
                ' With no files at all, the message depends on whether any download threw: none
                ' means there is simply nothing to import, any error means a download failed for
                ' at least one store.
                If Not blnErrori Then
                    If blnVisualizzaMessaggio Then
                        frmMsgBox.MostraMessaggio("Nessun dato di importazione presente!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
                    Else
                        MyLog.SystemInfo("Download", "Nessun dato di importazione presente!")
                    End If
                Else
                    If blnVisualizzaMessaggio Then
                        frmMsgBox.MostraMessaggio("Impossibile effettuare il Download dei files da FTP!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
                    Else
                        MyLog.SystemInfo("Download", "Impossibile effettuare il Download dei files da FTP!")
                    End If
                End If
                Return
            End If

            ' Lets the form process pending messages and repaint before the import starts.
            Application.DoEvents()

            Try
                ' importa reports its own success; any exception from it only sets blnErrori here.
                importa(blnVisualizzaMessaggio)
            Catch ex As Exception
                blnErrori = True
            End Try

            If Not blnErrori Then
                ' Reached only with blnNessunDato False, because the empty case already returned,
                ' so on success this block adds no message of its own.
                If blnNessunDato Then
                    If blnVisualizzaMessaggio Then
                        frmMsgBox.MostraMessaggio("Importazione completata con successo!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
                    Else
                        MyLog.SystemInfo("Download", "Importazione completata con successo!")
                    End If
                End If

            Else
                If blnVisualizzaMessaggio Then
                    frmMsgBox.MostraMessaggio("Importazione completata con errori per uno o più negozi!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
                End If
                ' Thrown only to reach the Catch below, which logs it and, when messages are on,
                ' shows a second box with its text.
                Throw New Exception("Importazione completata con errori per uno o più negozi!")
            End If

        Catch ex As Exception
            MyLog.SystemError("viewImport", "Importazione fallita ", ex)
            If blnVisualizzaMessaggio Then
                frmMsgBox.MostraMessaggio("Importazione fallita: " & ex.Message, frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
            End If
        Finally
            Me.Cursor = Cursors.Default
            Try
                ' Close is wrapped because dblln is Nothing if the command failed before
                ' ExecuteReader returned.
                dblln.Close()
            Catch ex As Exception
            End Try
            dblln = Nothing
        End Try


    End Sub

    ''' <summary>
    ''' Loads each store's downloaded files through FilesManager.caricaDataTable and writes them to
    ''' the database. The Options table gates the rest: when caricaDataTable returns Nothing for it,
    ''' nothing else is imported for that store, though its local import files are still deleted. A
    ''' server imports only Sconto; a client imports Insieme and then Sconto. A failing store is
    ''' logged and skipped, and the method throws at the end if any store failed.
    ''' </summary>
    Private Sub importa(ByVal blnVisualizzaMessaggio As Boolean)
        Dim dateTimeStartImport As Date
        dateTimeStartImport = Now
        Dim dblln As DbDataReader = Nothing
        Dim blnErrori As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim dateTimeInizioImportazione As Date

            Dim strPassedMessage As String = ""
            fm = New FilesManager(CFGManager.FilesSrcPath, CFGManager.FTPPath)
            Dim objNM As New NegoziManager
            Dim Negozio As NegoziManager.Negozio
            Dim blnPassed As Boolean = False
            Dim dataTable As DataTable
            Dim dbc As DbCommand = Nothing

            If CFGManager.Modalita.ToUpper = "SERVER" Then
                dbc = MyCastDB.NuovoCommand("SELECT IDNegozio FROM Negozio", fendalia.common.SQLDatabase.getDefaultOpenConnection)
                dblln = dbc.ExecuteReader

                Dim lstNegozi As New List(Of String)
                Dim lstNegoziFiniti As New List(Of String)

                Do While dblln.Read
                    lstNegozi.Add(dblln.GetString(0))
                    ' lstNegoziFiniti starts as a copy of the IDs and loses each store whose
                    ' Options table was not found.
                    lstNegoziFiniti.Add(dblln.GetString(0))
                Loop
                dblln.Close()
                Dim intImportCount As Integer = lstNegozi.Count + 1
                Dim intImportTotal As Integer = 3 * lstNegozi.Count + 1

                For Each strCodiceNegozio As String In lstNegozi

                    Try
                        intImportCount += 1
                        Negozio = objNM.leggiNegozio(strCodiceNegozio)

                        My.Application.DoEvents()

                        ' Reset for each store, so one store's Options result does not carry over
                        ' to the next.
                        blnPassed = False
                        dateTimeInizioImportazione = Now

                        ' Options
                        dataTable = fm.caricaDataTable(FilesManager.TipoDataTable.Options, Negozio)
                        dateTimeInizioImportazione = Now
                        If Not dataTable Is Nothing Then
                            blnPassed = True
                            strPassedMessage &= vbCrLf & "Options --> OK"
                        Else
                            strPassedMessage &= vbCrLf & "Options --> PASS"
                        End If
                        dataTable = Nothing
                        If blnPassed Then

                            My.Application.DoEvents()

                            ' Sconto
                            dateTimeInizioImportazione = Now
                            dataTable = fm.caricaDataTable(FilesManager.TipoDataTable.Sconto, Negozio)
                            dateTimeInizioImportazione = Now
                            If Not dataTable Is Nothing Then
                                ImportaSconto(dataTable, blnVisualizzaMessaggio)
                                strPassedMessage &= vbCrLf & "Sconto --> OK"
                            Else
                                strPassedMessage &= vbCrLf & "Sconto --> PASS"
                            End If
                            dataTable = Nothing
                        Else
                            lstNegoziFiniti.Remove(strCodiceNegozio)
                        End If
                        My.Application.DoEvents()

                        ' Cancella Files Importazione
                        dateTimeInizioImportazione = Now
                        ' Local import files are removed for every store that reaches this point,
                        ' whether or not its Options table was found.
                        fm.cancellaFilesImportazione(Negozio)
                        ' The remote DataSync.zip is deleted only after a successful Options load;
                        ' a failed delete is only logged and does not mark the store as failed.
                        If blnPassed Then
                            Dim objListFile As New List(Of String)
                            Dim blnRet As Boolean = False
                            Try
                                objListFile.Add("DataSync.zip")
                                dateTimeInizioImportazione = Now
                                Negozio = objNM.leggiNegozio(strCodiceNegozio)
                                blnRet = fm.delFTPFiles(objListFile, Negozio, FilesManager.TipoChiamante.Server)
                                If blnRet = False Then
                                    MyLog.SystemError("Importa", "Non sono riuscito ad eliminare il file dall'FTP per il negozio " & strCodiceNegozio)
                                End If
                            Catch ex As Exception
                                ' Passed on to the per-store Catch, which sets blnErrori and moves
                                ' on to the next store.
                                Throw ex
                            End Try
                        End If
                    Catch ex As Exception
                        ' ImportaSconto errors also land here, so a store whose Sconto import
                        ' rolled back is reported without stopping the remaining stores.
                        blnErrori = True
                        MyLog.UserError("Importa", "Errore nell'importazione dei dati per il negozio " & strCodiceNegozio)
                        MyLog.SystemError("Importa", "Errore nell'importazione dei dati per il negozio " & strCodiceNegozio, ex)
                    End Try

                Next


            Else 'Modalità Client
                Try
                    ' A client follows the same steps as one server store, with Insieme imported
                    ' between Options and Sconto.
                    Negozio = objNM.leggiNegozio(CFGManager.IDNegozio)
                    My.Application.DoEvents()

                    blnPassed = False
                    dateTimeInizioImportazione = Now

                    ' Options
                    dataTable = fm.caricaDataTable(FilesManager.TipoDataTable.Options, Negozio)
                    dateTimeInizioImportazione = Now
                    If Not dataTable Is Nothing Then
                        blnPassed = True
                        strPassedMessage &= vbCrLf & "Options --> OK"
                    Else
                        strPassedMessage &= vbCrLf & "Options --> PASS"
                    End If
                    dataTable = Nothing
                    If blnPassed Then

                        My.Application.DoEvents()

                        ' Insieme
                        dateTimeInizioImportazione = Now
                        dataTable = fm.caricaDataTable(FilesManager.TipoDataTable.Insieme, Negozio)
                        dateTimeInizioImportazione = Now
                        If Not dataTable Is Nothing Then
                            ImportaInsieme(dataTable, blnVisualizzaMessaggio)
                            strPassedMessage &= vbCrLf & "Insieme --> OK"
                        Else
                            strPassedMessage &= vbCrLf & "Insieme --> PASS"
                        End If
                        dataTable = Nothing

                        My.Application.DoEvents()

                        ' Sconto
                        dateTimeInizioImportazione = Now
                        dataTable = fm.caricaDataTable(FilesManager.TipoDataTable.Sconto, Negozio)
                        dateTimeInizioImportazione = Now
                        If Not dataTable Is Nothing Then
                            ImportaSconto(dataTable, blnVisualizzaMessaggio)
                            strPassedMessage &= vbCrLf & "Sconto --> OK"
                        Else
                            strPassedMessage &= vbCrLf & "Sconto --> PASS"
                        End If
                        dataTable = Nothing
                    End If
                    My.Application.DoEvents()

                    ' Cancella Files Importazione
                    dateTimeInizioImportazione = Now
                    fm.cancellaFilesImportazione(Negozio)

                    ' As on the server, the remote file is deleted only when Options was loaded,
                    ' and a failed delete is only logged.
                    If blnPassed Then
                        Dim objListFile As New List(Of String)
                        Dim blnRet As Boolean = False
                        Try
                            objListFile.Add("DataSync.zip")
                            dateTimeInizioImportazione = Now
                            blnRet = fm.delFTPFiles(objListFile, Negozio, FilesManager.TipoChiamante.Client)
                            If blnRet = False Then
                                MyLog.SystemError("Importa", "Non sono riuscito ad eliminare il file dall'FTP")
                            End If
                        Catch ex As Exception
                            Throw ex
                        End Try
                    End If
                Catch ex As Exception
                    blnErrori = True
                    MyLog.UserError("Importa", "Errore nell'importazione dei dati")
                    MyLog.SystemError("Importa", "Errore nell'importazione dei dati", ex)
                End Try
            End If

            ' One failed store turns the whole run into an exception, even when every other store
            ' imported correctly.
            If blnErrori Then
                Throw New Exception("Importazione completata con errori!")
            Else
                If blnVisualizzaMessaggio Then
                    frmMsgBox.MostraMessaggio("Importazione completata con successo!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
                Else
                    MyLog.SystemInfo("Importa", "Importazione completata con successo! " & Format(Now, "dd/MM/yyyy HH:mm:ss"))
                End If
            End If
        Catch ex As Exception
            ' Logs and rethrows, so download, the caller, receives the error and turns it into
            ' blnErrori.
            MyLog.SystemError("viewImport", "Importazione fallita!", ex)
            MyLog.UserError("viewImport", "Importazione fallita!")
            Throw ex
        Finally
            Me.Cursor = Cursors.Default
            Try
                ' dblln is set only in server mode; on a client it stays Nothing and the exception
                ' from Close is swallowed.
                dblln.Close()
            Catch ex As Exception
            End Try
            dblln = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Writes one store's Sconto rows inside a single TransactionScope. On a client each row is
    ''' inserted, and every row with Stato 1 that was not inserted is applied as an update by ID.
    ''' The commands and their parameters are built once and reused, with only the values changing
    ''' per row. A failed update rolls back every insert and update made by the call and is rethrown
    ''' wrapped.
    ''' </summary>
    Private Sub ImportaSconto(ByRef dataSconti As DataTable, ByVal blnVisualizzaMessaggio As Boolean)
        Dim dbc As DbCommand = MyCastDB.NuovoCommand("INSERT INTO [Sconto] ([ID],[IdInsieme],[Valore],[Stato],[DataScadenza],[DataUtilizzo],[IDNegozioUtilizzo] ,[Barcode],[Note],[UserIns],[DataIns],[UserMod],[DataMod]) " &
                                                 " VALUES(@ID,@IdInsieme,@Valore,@Stato,@DataScadenza,@DataUtilizzo,@IDNegozioUtilizzo, @Barcode,@Note,@UserIns,@DataIns,@UserMod,@DataMod)")

        dbc.Parameters.Add(MyCastDB.NuovoParametro("@ID", MyCastDB.tipiDati.Intero, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@IdInsieme", MyCastDB.tipiDati.Intero, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@Valore", MyCastDB.tipiDati.Decimale, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@Stato", MyCastDB.tipiDati.Intero, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@DataScadenza", MyCastDB.tipiDati.Data, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@DataUtilizzo", MyCastDB.tipiDati.Data, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozioUtilizzo", MyCastDB.tipiDati.Testo, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@Barcode", MyCastDB.tipiDati.Testo, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@Note", MyCastDB.tipiDati.Testo, 100))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@UserIns", MyCastDB.tipiDati.Testo, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@DataIns", MyCastDB.tipiDati.Data, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@UserMod", MyCastDB.tipiDati.Testo, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@DataMod", MyCastDB.tipiDati.Data, 50))

        ' The update copies only the usage fields, so Valore, DataScadenza, IdInsieme and Barcode
        ' of an existing row are left as they are.
        Dim dbc1 As DbCommand = MyCastDB.NuovoCommand("UPDATE [Sconto] SET [DataUtilizzo] = @DataUtilizzo,[IDNegozioUtilizzo] = @IDNegozioUtilizzo , [Stato]=@Stato, [Note] = @Note,[UserMod] = @UserMod,[DataMod] = @DataMod WHERE ID=@IDRicerca")
        dbc1.Parameters.Add(MyCastDB.NuovoParametro("@DataUtilizzo", MyCastDB.tipiDati.Data, 50))
        dbc1.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozioUtilizzo", MyCastDB.tipiDati.Testo, 50))
        dbc1.Parameters.Add(MyCastDB.NuovoParametro("@Stato", MyCastDB.tipiDati.Intero, 50))
        dbc1.Parameters.Add(MyCastDB.NuovoParametro("@Note", MyCastDB.tipiDati.Testo, 100))
        dbc1.Parameters.Add(MyCastDB.NuovoParametro("@UserMod", MyCastDB.tipiDati.Testo, 50))
        dbc1.Parameters.Add(MyCastDB.NuovoParametro("@DataMod", MyCastDB.tipiDati.Data, 50))
        dbc1.Parameters.Add(MyCastDB.NuovoParametro("@IDRicerca", MyCastDB.tipiDati.Intero, 50))


        Dim trans As Boolean = False
        ' Required joins an ambient transaction if there is one and otherwise starts a new one
        ' with the objTO options; the connection is opened inside the scope so that it can enlist
        ' in it.
        Using tc As New Transactions.TransactionScope(Transactions.TransactionScopeOption.Required, fendalia.common.SQLDatabase.objTO)
            Try
                Using conn As DbConnection = fendalia.common.SQLDatabase.getNewOpenConnection
                    For Each dr As DataRow In dataSconti.Rows
                        ' Insert errors are swallowed row by row. A row whose insert failed (or
                        ' was skipped) and has Stato 1 falls through to the update. Only a failed
                        ' update aborts the import.
                        trans = False
                        Try
                            ' On a SERVER no insert is tried, so trans stays False and only rows
                            ' with Stato 1 reach the database, as updates.
                            If Not CFGManager.Modalita.ToUpper = "SERVER" Then

                                dbc.Connection = conn

                                dbc.Parameters("@ID").Value = dr("ID")
                                dbc.Parameters("@IdInsieme").Value = dr("IdInsieme")
                                dbc.Parameters("@Valore").Value = dr("Valore")
                                dbc.Parameters("@Stato").Value = dr("Stato")
                                dbc.Parameters("@DataScadenza").Value = dr("DataScadenza")
                                dbc.Parameters("@DataUtilizzo").Value = dr("DataUtilizzo")
                                dbc.Parameters("@IDNegozioUtilizzo").Value = dr("IDNegozioUtilizzo")
                                dbc.Parameters("@Barcode").Value = dr("Barcode")
                                dbc.Parameters("@Note").Value = dr("Note")
                                dbc.Parameters("@UserIns").Value = dr("UserIns")
                                dbc.Parameters("@DataIns").Value = dr("DataIns")
                                dbc.Parameters("@UserMod").Value = dr("UserMod")
                                dbc.Parameters("@DataMod").Value = dr("DataMod")

                                dbc.ExecuteNonQuery()

                                trans = True
                            End If
                        Catch ex As Exception
                        End Try

                        ' Examples: a client row with Stato 1 that inserts gives trans True and no
                        ' update; one whose insert threw is updated; a server row with Stato 0
                        ' writes nothing. A DBNull Stato makes CInt throw outside the inner Try,
                        ' which aborts the whole table.
                        If (CInt(dr("Stato")) = 1) And Not trans Then
                            Try
                                dbc1.Connection = conn

                                dbc1.Parameters("@DataUtilizzo").Value = dr("DataUtilizzo")
                                dbc1.Parameters("@IDNegozioUtilizzo").Value = dr("IDNegozioUtilizzo")
                                dbc1.Parameters("@Stato").Value = dr("Stato")
                                dbc1.Parameters("@Note").Value = dr("Note")
                                dbc1.Parameters("@UserMod").Value = dr("UserMod")
                                dbc1.Parameters("@DataMod").Value = dr("DataMod")
                                dbc1.Parameters("@IDRicerca").Value = dr("ID")

                                dbc1.ExecuteNonQuery()
                            Catch ex As Exception
                                ' With messages off the error is not logged here, but it is still
                                ' rethrown.
                                If (blnVisualizzaMessaggio) Then
                                    MyLog.UserError("ImportaSconto", "Errore nell'update del movimento." & vbCrLf & ex.Message)
                                End If

                                Throw New Exception("Errore nell'update del movimento.", ex)
                            End Try
                        End If
                    Next
                End Using
            Catch ex As Exception
                If (blnVisualizzaMessaggio) Then
                    frmMsgBox.MostraMessaggio("Errore in importazione scontistica!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
                End If

                ' Leaving by this Throw skips tc.Complete, so disposing the scope rolls back
                ' everything the loop wrote.
                Throw New Exception("Errore in importazione scontistica!", ex)
            End Try

            ' Reached only when every row passed; the work is committed when the scope is
            ' disposed, or by the enclosing scope if this one joined another.
            tc.Complete()
        End Using

    End Sub

    ''' <summary>
    ''' Inserts one store's Insieme rows inside a TransactionScope, and only when the mode is not
    ''' SERVER. Each row's error is ignored, so a failing row is left out while the others commit:
    ''' of three rows where the second fails, the first and the third are kept. Only failures
    ''' outside the row loop, such as opening the connection, reach the Catch and roll back.
    ''' </summary>
    Private Sub ImportaInsieme(ByRef dataInsiemi As DataTable, ByVal blnVisualizzaMessaggio As Boolean)
        Dim dbc As DbCommand = MyCastDB.NuovoCommand("INSERT INTO [Insieme] " &
                                                 "([ID],[DataCreazione] ,[ChiaveCript],[Note],[UserIns],[DataIns],[UserMod],[DataMod]) " &
                                                 " VALUES (@ID,@DataCreazione,@ChiaveCript,@Note, @UserIns, " &
                                                 " @DataIns, @UserMod, @DataMod)")

        dbc.Parameters.Add(MyCastDB.NuovoParametro("@ID", MyCastDB.tipiDati.Intero, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@DataCreazione", MyCastDB.tipiDati.Data, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@ChiaveCript", MyCastDB.tipiDati.Testo, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@Note", MyCastDB.tipiDati.Testo, 100))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@UserIns", MyCastDB.tipiDati.Testo, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@DataIns", MyCastDB.tipiDati.Data, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@UserMod", MyCastDB.tipiDati.Testo, 50))
        dbc.Parameters.Add(MyCastDB.NuovoParametro("@DataMod", MyCastDB.tipiDati.Data, 50))

        Using tc As New Transactions.TransactionScope(Transactions.TransactionScopeOption.Required, fendalia.common.SQLDatabase.objTO)
            Try
                Using conn As DbConnection = fendalia.common.SQLDatabase.getNewOpenConnection
                    For Each dr As DataRow In dataInsiemi.Rows
                        Try
                            If Not CFGManager.Modalita.ToUpper = "SERVER" Then

                                dbc.Connection = conn

                                dbc.Parameters("@ID").Value = dr("ID")
                                dbc.Parameters("@DataCreazione").Value = dr("DataCreazione")
                                dbc.Parameters("@ChiaveCript").Value = dr("ChiaveCript")
                                dbc.Parameters("@Note").Value = dr("Note")
                                dbc.Parameters("@UserIns").Value = dr("UserIns")
                                dbc.Parameters("@DataIns").Value = dr("DataIns")
                                dbc.Parameters("@UserMod").Value = dr("UserMod")
                                dbc.Parameters("@DataMod").Value = dr("DataMod")

                                dbc.ExecuteNonQuery()
                            End If
                        Catch ex As Exception
                        End Try


                    Next
                End Using
            Catch ex As Exception
                If (blnVisualizzaMessaggio) Then
                    frmMsgBox.MostraMessaggio("Errore in importazione Imsieme!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
                End If

                Throw New Exception("Errore in importazione Insieme!", ex)
            End Try

            tc.Complete()
        End Using

    End Sub

    Private Sub txtNuovoSconto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtNuovoSconto.KeyDown
        Select Case e.KeyCode
            ' Only Enter submits the code; any other key just edits the text.
            Case Keys.Enter
                UsaSconto(txtNuovoSconto.Text)
        End Select
    End Sub

    ''' <summary>
    ''' Looks up one barcode in Sconto and adds the voucher to lstBuoni if it is unused, not expired
    ''' and not already in the list, then updates the totals. Each exit path closes the reader and
    ''' calls AttivaTesto, so the box is ready for the next scan.
    ''' </summary>
    Private Sub UsaSconto(ByVal strCodiceSconto As String)
        Dim dbc As DbCommand
        Dim dblln As DbDataReader = Nothing
        Dim letto As Boolean = False

        Try
            ' Uses the shared default connection; if several rows share the barcode, only the
            ' first one read is checked.
            dbc = MyCastDB.NuovoCommand("SELECT * FROM Sconto WHERE Barcode=@Barcode", fendalia.common.SQLDatabase.getDefaultOpenConnection)
            dbc.Parameters.Add(MyCastDB.NuovoParametro("@Barcode", MyCastDB.tipiDati.Testo, 50))
            dbc.Parameters("@Barcode").Value = strCodiceSconto
            dblln = dbc.ExecuteReader

            If dblln.HasRows Then
                dblln.Read()


                If dblln("Stato") = 1 Then
                    dblln.Close()
                    ' Each rejection has its own tone of 500 ms: 440 Hz for a used voucher, 430 Hz
                    ' for an expired one and 420 Hz for one already scanned.
                    Console.Beep(440, 500)
                    frmMsgBox.MostraMessaggio("ATTENZIONE! Lo sconto è già stato utilizzato! Impossibile utilizzarlo.", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si, "SCONTO GIA' UTILIZZATO")
                    AttivaTesto()
                    Return
                End If

                ' DateDiff counts days from the expiry date to today, so a voucher is also
                ' rejected on its expiry day: DataScadenza on the 10th and today the 10th gives 0
                ' and is rejected, while today the 9th gives -1 and is accepted.
                If DateDiff(DateInterval.Day, CDate(dblln("DataScadenza")).Date, Now.Date) >= 0 Then
                    dblln.Close()
                    Console.Beep(430, 500)
                    frmMsgBox.MostraMessaggio("ATTENZIONE! Lo sconto è SCADUTO! Impossibile utilizzarlo.", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si, "SCONTO SCADUTO")
                    AttivaTesto()
                    Return
                End If
                Dim blnTrovatoBuono As Boolean = False

                ' letto never changes in this method, so the Else branch keeps the flag as it is,
                ' and one matching ID anywhere in the list blocks the scan.
                For j As Integer = 0 To lstBuoni.Count - 1
                    If lstBuoni(j).ID = dblln("ID") Then
                        blnTrovatoBuono = True
                    Else
                        blnTrovatoBuono = blnTrovatoBuono Or letto
                    End If
                Next

                If blnTrovatoBuono Then
                    dblln.Close()
                    Console.Beep(420, 500)
                    frmMsgBox.MostraMessaggio("ATTENZIONE! Buono appena letto!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si, "SCONTO SCADUTO")
                    AttivaTesto()
                    Return
                End If

                ' A null Note becomes an empty string, because CStr of DBNull would throw.
                If (dblln("Note") Is DBNull.Value) Then
                    lstBuoni.Add(New Buono(dblln("ID"), dblln("Valore"), CDate(dblln("DataScadenza")), ""))
                Else
                    lstBuoni.Add(New Buono(dblln("ID"), dblln("Valore"), CDate(dblln("DataScadenza")), CStr(dblln("Note"))))
                End If

                grdBuoni.Refetch()
                ' Recomputes both labels from the whole list, not just from the new voucher.
                CaricaImporti()

            Else
                ' An unknown code still falls through to the Close and AttivaTesto below.
                frmMsgBox.MostraMessaggio("Codice non Trovato", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
            End If
            dblln.Close()
            AttivaTesto()

        Catch ex As Exception
            frmMsgBox.MostraMessaggio("Errore nel rilevamento del barcode." & ex.Message, frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
            Try
                dblln.Close()
            Catch ex1 As Exception
            End Try
            dblln = Nothing
            AttivaTesto()
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Shows the sum of Valore over lstBuoni and the amount of which that sum is PercentualeSconto
    ''' percent: vouchers of 10 and 20 at 10 percent show 30 and 300. Both are formatted with "0",
    ''' so they appear rounded to whole numbers, and an empty list gives 0 for both.
    ''' </summary>
    Private Sub CaricaImporti()
        Dim decSomma As Decimal
        For Each b As Buono In lstBuoni
            decSomma += b.Valore
        Next

        lblSconto.Text = Format(decSomma, "0")
        lblImportoMinimo.Text = Format((decSomma * 100) / CFGManager.PercentualeSconto, "0")

    End Sub

    Private Sub btnStampa_Click(sender As System.Object, e As System.EventArgs) Handles btnStampa.Click


        ' Builds strListaID from the ID cell of each selected record row and skips the other row
        ' types, so IDs 5 and 8 give "(5,8)"; it then opens the report dialog modally.
        If grdGriglia.SelectedItems.Count > 0 Then
            Dim frmStampa As New frmStampa
            strListaID = "("

            For i As Integer = 0 To grdGriglia.SelectedItems.Count - 1
                If grdGriglia.SelectedItems(i).RowType = Janus.Windows.GridEX.RowType.Record Then
                    strListaID &= grdGriglia.SelectedItems(i).GetRow.Cells("ID").Value & ","
                End If
            Next
            ' Cuts the trailing comma; if no selected row was a record, it cuts the opening
            ' bracket instead and the list becomes ")".
            strListaID = strListaID.Substring(0, strListaID.Length - 1) & ")"

            frmStampa.CaricaReport(strListaID)

            frmStampa.ShowDialog()

            ' Only the server reloads the grids after printing.
            If CFGManager.Modalita = "SERVER" Then
                Me.CaricaGriglia()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks every voucher in lstBuoni as used in one TransactionScope, setting Stato to 1, an
    ''' empty Note, this store's IDNegozio as both store and user, and the same time for all of
    ''' them. One failed update rolls back all of them.
    ''' </summary>
    Private Sub cmdConfermaSconto_Click(sender As System.Object, e As System.EventArgs) Handles cmdConfermaSconto.Click
        ' Taken once, so every voucher of this confirmation gets the same DataUtilizzo and
        ' DataMod.
        Dim dateAdesso As Date = Now

        Dim dbc1 As DbCommand = MyCastDB.NuovoCommand("UPDATE [Sconto] SET [DataUtilizzo] = @DataUtilizzo,[IDNegozioUtilizzo] = @IDNegozioUtilizzo , [Stato]=@Stato, [Note] = @Note,[UserMod] = @UserMod,[DataMod] = @DataMod WHERE ID=@IDRicerca")
        dbc1.Parameters.Add(MyCastDB.NuovoParametro("@DataUtilizzo", MyCastDB.tipiDati.Data, 50))
        dbc1.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozioUtilizzo", MyCastDB.tipiDati.Testo, 50))
        dbc1.Parameters.Add(MyCastDB.NuovoParametro("@Stato", MyCastDB.tipiDati.Intero, 50))
        dbc1.Parameters.Add(MyCastDB.NuovoParametro("@Note", MyCastDB.tipiDati.Testo, 100))
        dbc1.Parameters.Add(MyCastDB.NuovoParametro("@UserMod", MyCastDB.tipiDati.Testo, 50))
        dbc1.Parameters.Add(MyCastDB.NuovoParametro("@DataMod", MyCastDB.tipiDati.Data, 50))
        dbc1.Parameters.Add(MyCastDB.NuovoParametro("@IDRicerca", MyCastDB.tipiDati.Intero, 50))

        Using tc As New Transactions.TransactionScope(Transactions.TransactionScopeOption.Required, fendalia.common.SQLDatabase.objTO)
            Try
                Using conn As DbConnection = fendalia.common.SQLDatabase.getNewOpenConnection
                    ' An empty list completes the scope without any update and still resets the
                    ' grid.
                    For Each buono As Buono In lstBuoni
                        Try
                            dbc1.Connection = conn

                            dbc1.Parameters("@DataUtilizzo").Value = dateAdesso
                            dbc1.Parameters("@IDNegozioUtilizzo").Value = CFGManager.IDNegozio
                            dbc1.Parameters("@Stato").Value = 1
                            dbc1.Parameters("@Note").Value = ""
                            dbc1.Parameters("@UserMod").Value = CFGManager.IDNegozio
                            dbc1.Parameters("@DataMod").Value = dateAdesso
                            dbc1.Parameters("@IDRicerca").Value = buono.ID

                            dbc1.ExecuteNonQuery()
                        Catch ex As Exception
                            MyLog.UserError("viewExport", "Errore nell'update del movimento." & vbCrLf & ex.Message)
                            Throw New Exception("Errore nell'update del movimento.", ex)
                        End Try


                    Next
                End Using
            Catch ex As Exception
                frmMsgBox.MostraMessaggio("Errore in importazione scontistica!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si)
                ' The scope is left without Complete and the list stays, to be confirmed again.
                Return
            End Try

            tc.Complete()
        End Using
        ' A new list is bound instead of clearing the old one, which gives the grid an empty
        ' source.
        lstBuoni = New List(Of Buono)
        grdBuoni.DataSource = lstBuoni

        If CFGManager.Modalita = "SERVER" Then
            Me.grdGriglia.Refetch()
        End If
        AttivaTesto()
    End Sub

    Private Sub AttivaTesto()
        ' Selecting the whole code lets the next scan overwrite it.
        txtNuovoSconto.SelectAll()
        txtNuovoSconto.Focus()
    End Sub

    Private Sub btnEsporta_Click_1(sender As System.Object, e As System.EventArgs) Handles btnEsporta.Click
        ComandoEsporta(True)
    End Sub

    Private Sub ComandoEsporta(ByVal blnVisualizzaMessaggio As Boolean)
        ' SERVER exports all stores; any other value, lowercase "server" included, exports only
        ' the configured store.
        If (CFGManager.Modalita = "SERVER") Then
            EsportazioneCompleta(blnVisualizzaMessaggio)
        Else
            EsportazioneNegozio(blnVisualizzaMessaggio)
        End If
    End Sub

    Private Sub ComandoImporta(ByVal blnVisualizzaMessaggio As Boolean)
        download(blnVisualizzaMessaggio)
        ' The grid is refreshed only in server mode.
        If CFGManager.Modalita = "SERVER" Then
            Me.grdGriglia.Refresh()
        End If
    End Sub

    Private Sub btnImporta_Click(sender As System.Object, e As System.EventArgs) Handles btnImporta.Click
        ComandoImporta(True)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As System.EventArgs) Handles Timer1.Tick
        ' Stopped while it runs: an import or export that lasts past the next tick (DoEvents)
        ' does not start another one inside it.
        Timer1.Stop()
        Try

            ' Server: within minutes 57 to 3 and with more than 60 minutes since
            ' DataUltimaSincServer, it imports and then exports. At 10:58 with the last sync at
            ' 9:50, 68 minutes have passed and the sync runs; at 11:02 only 4 minutes have passed,
            ' so it does not run again.
            If CFGManager.Modalita = "SERVER" Then
                ' CInt(Format(Now, "mm")) is the current minute, from 0 to 59.
                If ((CInt(Format(Now, "mm")) > 56) Or (CInt(Format(Now, "mm")) < 4)) _
            And ((DateDiff(DateInterval.Minute, CFGManager.DataUltimaSincServer, Now) > 60)) Then
                    ' The timestamp is set only if neither call throws, and only the export can
                    ' throw here, since download catches its own errors.
                    ComandoImporta(False)
                    ComandoEsporta(False)
                    CFGManager.DataUltimaSincServer = Now
                End If
            Else
                ' A client exports in minutes 42 to 48 and imports in minutes 7 to 13, each with
                ' its own last-run time; the 60-minute test lets each run at most once per window.
                If ((CInt(Format(Now, "mm")) > 41) And (CInt(Format(Now, "mm")) < 49)) _
               And ((DateDiff(DateInterval.Minute, CFGManager.DataUltimaExportClient, Now) > 60)) Then
                    ComandoEsporta(False)
                    ' EsportazioneNegozio does not rethrow, so this timestamp is set even after a
                    ' failed export.
                    CFGManager.DataUltimaExportClient = Now
                End If

                If ((CInt(Format(Now, "mm")) > 6) And (CInt(Format(Now, "mm")) < 14)) _
                  And ((DateDiff(DateInterval.Minute, CFGManager.DataUltimaImportClient, Now) > 60)) Then
                    ComandoImporta(False)
                    CFGManager.DataUltimaImportClient = Now
                End If
            End If

        Catch ex As Exception
            ' Any exception ends the rest of this tick's work; the Finally restarts the timer in
            ' every case.
            MyLog.SystemError("Aggiornamento Automatico", "Errore nell'aggiornamento", ex)
        Finally
            Timer1.Start()
        End Try
    End Sub

    Private Sub txtNuovoSconto_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNuovoSconto.TextChanged

    End Sub

    Private Sub pnlMainContainer_Click(sender As System.Object, e As System.EventArgs) Handles pnlMainContainer.Click

    End Sub

    ''' <summary>
    ''' Shown fires after Load, so init has already run before the store codes are read. The update
    ''' check receives the remote path, the ping address and every store code, and a True result
    ''' closes the form.
    ''' </summary>
    Private Sub frmMain_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Dim AutoUpdate As New AutoUpdate.AutoUpdate
        Dim objNM As New Manager.NegoziManager


        Dim lstCodiciNegozi As List(Of String) = objNM.getListaCodiciNegozi

        If AutoUpdate.AutoUpdate("", Me.RemotePath, Me.RemoteIPPing, "", "", lstCodiciNegozi) Then Close()
    End Sub

End Class
