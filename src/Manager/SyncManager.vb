' Exports synchronization data as XML files and imports shop and Desvar rows from DataTables,
' reporting progress through events. esportaDati picks a fresh random folder name under the system
' temp path and then calls the exp helpers in a fixed order. Each helper queries one table over a
' new connection, writes it with its schema to a random temp file, copies that file to a fixed
' name inside the folder, and adds the path to a shared list that esportaDati returns. The helpers
' share the folder name, the DataTable and adapter fields, and the cutoff derived from
' dtaSincronizzazione, so they must run only after esportaDati has set the folder. The import
' methods turn each row into one domain object, hand it to the matching manager, and raise a
' progress event per row.
Imports Scontistica.fendalia.common
Imports System.Data.Common
Imports System.Transactions
Imports System.Xml
Imports System.IO
Imports System.Threading
Imports System.IO.Compression
Imports ICSharpCode.SharpZipLib.Zip


Namespace Manager
''' <summary>
''' Holds prepared commands and per-export state, so one instance should run one export at a time;
''' the helpers overwrite tmpFileName, DT and DA on every call.
''' </summary>
Public Class SyncManager

    ''' <summary>
    ''' Raised by esportaDati with the index of the step just reached and the number of steps: 6 on
    ''' the server path and 2 on the client path.
    ''' </summary>
    Public Event SalvataggioInCorso(ByVal Avanzamento As Integer, ByVal Totale As Integer)
    Public Event SalvataggioCompletato()
    ''' <summary>
    ''' Raised by the import methods once per row, with the count of rows done so far and the
    ''' table's row count.
    ''' </summary>
    Public Event OperazioneInCorso(ByVal Avanzamento As Integer, ByVal Totale As Integer)
    Public Event OperazioneCompletata()
    ''' <summary>
    ''' Reference instant for the export window, set to Now when the instance is built; being
    ''' public, it can be reassigned before an export to move the window.
    ''' </summary>
    Public dtaSincronizzazione As Date
    ''' <summary>
    ''' Month offset added to dtaSincronizzazione to get the modification cutoff; -6 moves it six
    ''' months back, so a reference date in month 8 gives a cutoff on the same day of month 2.
    ''' </summary>
    Private intMesiARitroso As Integer = -6
    Private DT As New DataTable
    Private DA As DbDataAdapter
    Private WithEvents FM As New FilesManager(CFGManager.FilesSrcPath, CFGManager.FTPPath)
    ''' <summary>
    ''' Paths of the XML files built by the current export. esportaDati clears it and returns this
    ''' same list object, so a list returned earlier is emptied by the next call.
    ''' </summary>
    Private lstExpFiles As New List(Of String)

    Private cmdNegoziPerClient As DbCommand
    Private cmdDesVarPerClient As DbCommand
    Private cmdInsieme As DbCommand
    Private cmdSconto_Server As DbCommand
    Private cmdSconto_Client As DbCommand


    ''' <summary>
    ''' GetTempPath returns a path ending in a separator, which is why the code joins folder and
    ''' file names to it with plain concatenation.
    ''' </summary>
    Private tmpDir As String = IO.Path.GetTempPath()
    Private tmpFileName As String
    ''' <summary>
    ''' Random folder name chosen once per esportaDati call; every exp helper builds its output path
    ''' from it.
    ''' </summary>
    Private tmpDirName As String

    '--------------------------------------------------------------------------------------------------------------
    'init()
    '-----------------------------------------------------------------------------------------------------------
    'Inizializza oggetti principali
    '--------------------------------------------------------------------------------------------------------------
    Sub New()
        ' The commands and the reference date must exist before any export, so they are prepared
        ' once at construction.
        Call init()
    End Sub

    Private Sub init()
        'Inizializza oggetti principali
        cmdInsieme = MyCastDB.NuovoCommand("SELECT [ID],[DataCreazione],[ChiaveCript],[Note],[UserIns],[DataIns],[UserMod],[DataMod] FROM [Insieme] Where convert(datetime,isnull(DataMod,datains),102)>=@DataMinimaModifica")
        cmdInsieme.Parameters.Add(MyCastDB.NuovoParametro("@DataMinimaModifica", MyCastDB.tipiDati.Data, 50))

        ' Server variant: the same last-change filter as Insieme, with no restriction on Stato.
        cmdSconto_Server = MyCastDB.NuovoCommand("SELECT [ID],[IdInsieme],[Valore],[Stato],[DataScadenza],[DataUtilizzo] ,[IDNegozioUtilizzo],[Barcode],[Note],[UserIns],[DataIns],[UserMod],[DataMod] FROM [Sconto]Where convert(datetime,isnull(DataMod,datains),102)>=@DataMinimaModifica")
        cmdSconto_Server.Parameters.Add(MyCastDB.NuovoParametro("@DataMinimaModifica", MyCastDB.tipiDati.Data, 50))

        ' Client variant: a row qualifies if it was created or modified on or after the cutoff,
        ' and only rows with the given Stato are returned; expSconto sets Stato to 1.
        cmdSconto_Client = MyCastDB.NuovoCommand("SELECT [ID],[IdInsieme],[Valore],[Stato],[DataScadenza],[DataUtilizzo] ,[IDNegozioUtilizzo],[Barcode],[Note],[UserIns],[DataIns],[UserMod],[DataMod] FROM [Sconto]Where (DataIns>=@DataMinimaCreazione or DataMod>=@DataMinimaModifica) AND Stato=@Stato")
        cmdSconto_Client.Parameters.Add(MyCastDB.NuovoParametro("@DataMinimaCreazione", MyCastDB.tipiDati.Data, 50))
        cmdSconto_Client.Parameters.Add(MyCastDB.NuovoParametro("@DataMinimaModifica", MyCastDB.tipiDati.Data, 50))
        cmdSconto_Client.Parameters.Add(MyCastDB.NuovoParametro("@Stato", MyCastDB.tipiDati.Intero, 50))

        ' Negozio and Desvar are exported in full, with no date filter.
        cmdNegoziPerClient = MyCastDB.NuovoCommand("SELECT IDCliente, Descrizione, Indirizzo, CAP, Citta, Provincia, Paese, UserIns, DataIns, UserMod, DataMod, IDNegozio FROM Negozio")
        cmdDesVarPerClient = MyCastDB.NuovoCommand("SELECT ID, Chiave, Codice, Descrizione, Sequenza, UserIns, DataIns, UserMod, DataMod FROM Desvar ")

        ' Fixes the reference instant at construction, so every export from this instance uses the
        ' same six-month window unless the field is reassigned.
        dtaSincronizzazione = Now

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' esportaDati()
    '-----------------------------------------------------------------------------------------------------------
    'Esporta xml delle tabelle necessarie alla sicronizzazione
    '--------------------------------------------------------------------------------------------------------------
    ' @Return List(Of String) , stringa contenente i nomi dei files xml creati
    '--------------------------------------------------------------------------------------------------------------
    Public Function esportaDati(ByVal Negozio As NegoziManager.Negozio, Optional ByVal SoloModificatiNelPeriodo As Boolean = False) As List(Of String)
        ' Esporta xml delle tabelle necessarie alla sicronizzazione
        Using transazioneEsportaDati As New Transactions.TransactionScope(Transactions.TransactionScopeOption.Required, SQLDatabase.objTO)
            ' The helpers open nested scopes with Required, which join this ambient scope.
            ' Complete is reached only if every step succeeds; otherwise disposing the scope ends
            ' the transaction without completing it.
            Try
                ' cancella files preesistenti
                lstExpFiles.Clear()

                ' A new random folder per call keeps the fixed file names from clashing with an
                ' earlier export, since File.Copy without the overwrite flag fails when the target
                ' already exists.
                tmpDirName = IO.Path.GetRandomFileName()

                'Esportazione differente in base al tipo di configurazione
                Dim dtaInizioOperazione As DateTime

                ' The server exports Options, Negozi, DesVar, Insieme and Sconto; any other mode
                ' exports only Options and Sconto.
                If CFGManager.Modalita = "SERVER" Then
                    ' Progress goes from 0 to 5 out of 6 on this path, raised after each helper
                    ' returns.
                    RaiseEvent SalvataggioInCorso(0, 6)
                    dtaInizioOperazione = Now
                    Call expOptions()
                    RaiseEvent SalvataggioInCorso(1, 6)
                    dtaInizioOperazione = Now
                    Call expNegozi()       'esporta la tabella dei negozi
                    RaiseEvent SalvataggioInCorso(2, 6)
                    dtaInizioOperazione = Now
                    Call expDesVar()       'esporta la tabella DesVar 
                    RaiseEvent SalvataggioInCorso(3, 6)
                    dtaInizioOperazione = Now
                    Call expInsieme()      'esporta la tabella insiemi
                    RaiseEvent SalvataggioInCorso(4, 6)
                    dtaInizioOperazione = Now
                    Call expSconto()       'esporta la tabella degli sconti
                    RaiseEvent SalvataggioInCorso(5, 6)
                Else
                    ' Client progress goes from 0 to 2 out of 2.
                    RaiseEvent SalvataggioInCorso(0, 2)
                    ' Esporta xml delle tabelle client
                    dtaInizioOperazione = Now
                    Call expOptions()
                    RaiseEvent SalvataggioInCorso(1, 2)
                    dtaInizioOperazione = Now
                    Call expSconto()       'esporta la tabella degli sconti
                    RaiseEvent SalvataggioInCorso(2, 2)

                End If
                transazioneEsportaDati.Complete()
            Catch ex As Exception
                ' Wraps any helper failure. Because the throw skips the lines after the Try,
                ' SalvataggioCompletato is raised and the list returned only on success.
                Throw New Exception("Errore nella funzione esporta dati! ", ex)
            End Try
            RaiseEvent SalvataggioCompletato()
            ' Returns the shared field, not a copy.
            esportaDati = lstExpFiles
        End Using
    End Function

    '--------------------------------------------------------------------------------------------------------------
    'e x p O p t i o n s 
    ' Esporta il file options.xml contiene la versione 
    '--------------------------------------------------------------------------------------------------------------
    Private Sub expOptions()
        Using transazioneEsportaSconti As New Transactions.TransactionScope(Transactions.TransactionScopeOption.Required, SQLDatabase.objTO)
            Try
                Using cn As DbConnection = SQLDatabase.getNewOpenConnection()
                    'Generazione file versione
                    tmpFileName = IO.Path.GetRandomFileName
                    ' CreateDirectory does nothing if the folder already exists, so every helper
                    ' can call it whatever order they run in.
                    IO.Directory.CreateDirectory(tmpDir + tmpDirName)
                    DT = New DataTable("TabellaImportata")
                    DT.Columns.Add("Versione")
                    ' The export holds a single row with one column: the running application's
                    ' version as text.
                    DT.Rows.Add(My.Application.Info.Version.ToString)
                    ' WriteSchema stores the column definitions with the data, so a reader can
                    ' rebuild the table's columns and types from this file alone.
                    DT.WriteXml(tmpDir + tmpFileName, XmlWriteMode.WriteSchema, False)

                    ' The random-named temp file is copied under the fixed name the export folder
                    ' uses; the copy fails if that name already exists in the folder.
                    File.Copy(tmpDir + tmpFileName, tmpDir + tmpDirName + "\Options.xml")

                    Thread.Sleep(50)
                    ' Removes the intermediate random-named file, leaving only the named copy. The
                    ' 50 ms pauses bracket the delete.
                    File.Delete(tmpDir + tmpFileName)
                    Thread.Sleep(50)

                    lstExpFiles.Add(tmpDir + tmpDirName + "\Options.xml")

                End Using
                transazioneEsportaSconti.Complete()
            Catch ex As Exception
                Throw ex
            End Try
        End Using

    End Sub
    '--------------------------------------------------------------------------------------------------------------
    ' e x p N e g o z i 
    ' Esporta il file negozi.xml contiene la tabella della descrizione dei negoozi del cliente
    '--------------------------------------------------------------------------------------------------------------
    Private Sub expNegozi()
        Using transazioneEsportaSconti As New Transactions.TransactionScope(Transactions.TransactionScopeOption.Required, SQLDatabase.objTO)
            Try
                Using cn As DbConnection = SQLDatabase.getNewOpenConnection()
                    'Generazione file negozi
                    tmpFileName = IO.Path.GetRandomFileName
                    IO.Directory.CreateDirectory(tmpDir + tmpDirName)
                    DT = New DataTable("TabellaImportata")
                    ' The command is prepared once and rebound to each new connection before
                    ' filling.
                    cmdNegoziPerClient.Connection = cn
                    DA = MyCastDB.NuovoDataAdapter(cmdNegoziPerClient)
                    ' Fill adds the columns from the query result to the fresh DataTable, then
                    ' loads every Negozio row.
                    DA.Fill(DT)

                    DT.WriteXml(tmpDir + tmpFileName, XmlWriteMode.WriteSchema, False)
                    File.Copy(tmpDir + tmpFileName, tmpDir + tmpDirName + "\Negozi.xml")

                    Thread.Sleep(50)
                    File.Delete(tmpDir + tmpFileName)
                    Thread.Sleep(50)

                    lstExpFiles.Add(tmpDir + tmpDirName + "\Negozi.xml")

                End Using
                transazioneEsportaSconti.Complete()
            Catch ex As Exception
                Throw ex
            End Try
        End Using

    End Sub


    '--------------------------------------------------------------------------------------------------------------
    ' e x p I n s i e m e 
    ' Esporta il file insieme.xml secondo i criteri di esportazione previsti
    '--------------------------------------------------------------------------------------------------------------
    Private Sub expInsieme()
        Using transazioneEsportaSconti As New Transactions.TransactionScope(Transactions.TransactionScopeOption.Required, SQLDatabase.objTO)
            Try
                Using cn As DbConnection = SQLDatabase.getNewOpenConnection()
                    'Generazione file insieme
                    tmpFileName = IO.Path.GetRandomFileName
                    IO.Directory.CreateDirectory(tmpDir + tmpDirName)
                    DT = New DataTable("TabellaImportata")
                    ' The cutoff is recomputed from dtaSincronizzazione on each call; with
                    ' intMesiARitroso at -6, a reference date in month 8 gives a cutoff six months
                    ' earlier, in month 2.
                    cmdInsieme.Parameters("@DataMinimaModifica").Value = DateAdd(DateInterval.Month, intMesiARitroso, dtaSincronizzazione)
                    cmdInsieme.Connection = cn
                    DA = MyCastDB.NuovoDataAdapter(cmdInsieme)
                    DA.Fill(DT)

                    DT.WriteXml(tmpDir + tmpFileName, XmlWriteMode.WriteSchema, False)
                    File.Copy(tmpDir + tmpFileName, tmpDir + tmpDirName + "\Insieme.xml")

                    Thread.Sleep(50)
                    File.Delete(tmpDir + tmpFileName)
                    Thread.Sleep(50)

                    lstExpFiles.Add(tmpDir + tmpDirName + "\Insieme.xml")

                End Using
                transazioneEsportaSconti.Complete()
            Catch ex As Exception
                Throw ex
            End Try
        End Using

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' e x p S c o n t o 
    ' Esportazione della tabella Sconti sul client ESPORTA SOLO GLI SCONTI NON SCADUTI E I PIU RECENTI
    '--------------------------------------------------------------------------------------------------------------
    Private Sub expSconto()
        Using transazioneEsportaSconti As New Transactions.TransactionScope(Transactions.TransactionScopeOption.Required, SQLDatabase.objTO)
            Try
                Using cn As DbConnection = SQLDatabase.getNewOpenConnection()
                    'Generazione file sconto
                    tmpFileName = IO.Path.GetRandomFileName
                    IO.Directory.CreateDirectory(tmpDir + tmpDirName)
                    DT = New DataTable("TabellaImportata")

                    ' The mode check is repeated here because expSconto is called on both paths of
                    ' esportaDati and needs a different query on each.
                    If CFGManager.Modalita = "SERVER" Then
                        cmdSconto_Server.Parameters("@DataMinimaModifica").Value = DateAdd(DateInterval.Month, intMesiARitroso, dtaSincronizzazione)
                        cmdSconto_Server.Connection = cn
                        DA = MyCastDB.NuovoDataAdapter(cmdSconto_Server)
                    Else
                        cmdSconto_Client.Parameters("@DataMinimaModifica").Value = DateAdd(DateInterval.Month, intMesiARitroso, dtaSincronizzazione)
                        ' Creation and modification share the same six-month cutoff.
                        cmdSconto_Client.Parameters("@DataMinimaCreazione").Value = DateAdd(DateInterval.Month, intMesiARitroso, dtaSincronizzazione)
                        ' Only rows whose Stato equals 1 are sent from a client.
                        cmdSconto_Client.Parameters("@Stato").Value = 1
                        cmdSconto_Client.Connection = cn
                        DA = MyCastDB.NuovoDataAdapter(cmdSconto_Client)
                    End If

                    DA.Fill(DT)

                    DT.WriteXml(tmpDir + tmpFileName, XmlWriteMode.WriteSchema, False)
                    File.Copy(tmpDir + tmpFileName, tmpDir + tmpDirName + "\Sconto.xml")

                    Thread.Sleep(50)
                    File.Delete(tmpDir + tmpFileName)
                    Thread.Sleep(50)

                    lstExpFiles.Add(tmpDir + tmpDirName + "\Sconto.xml")

                End Using
                transazioneEsportaSconti.Complete()
            Catch ex As Exception
                Throw ex
            End Try
        End Using
    End Sub

    '--------------------------------------------------------------------------------------------------------------
    'e x p D e s V a r
    ' Esporta il file Desvar.xml contiene la tabella delle descrizioni nazione, prodotto, ecc..
    '--------------------------------------------------------------------------------------------------------------
    Private Sub expDesVar()
        Using transazioneEsportaSconto As New Transactions.TransactionScope(Transactions.TransactionScopeOption.Required, SQLDatabase.objTO)
            Try
                Using cn As DbConnection = SQLDatabase.getNewOpenConnection()

                    'Generazione file desvar
                    tmpFileName = IO.Path.GetRandomFileName
                    IO.Directory.CreateDirectory(tmpDir + tmpDirName)
                    DT = New DataTable("TabellaImportata")
                    cmdDesVarPerClient.Connection = cn
                    DA = MyCastDB.NuovoDataAdapter(cmdDesVarPerClient)
                    ' Loads the whole Desvar table, with no filter.
                    DA.Fill(DT)

                    DT.WriteXml(tmpDir + tmpFileName, XmlWriteMode.WriteSchema, False)
                    File.Copy(tmpDir + tmpFileName, tmpDir + tmpDirName + "\DesVar.xml")

                    Thread.Sleep(50)
                    File.Delete(tmpDir + tmpFileName)
                    Thread.Sleep(50)

                    lstExpFiles.Add(tmpDir + tmpDirName + "\DesVar.xml")

                End Using
                transazioneEsportaSconto.Complete()
            Catch ex As Exception
                Throw ex
            End Try
        End Using
    End Sub


    '--------------------------------------------------------------------------------------------------------------
    ' i m p o r t a D T N e g o z i
    '-----------------------------------------------------------------------------------------------------------
    'Importa un datatable dei negozi, li scansiona e li importa nella applicazione
    '--------------------------------------------------------------------------------------------------------------
    ' @DT Datatable della tabella Importata
    '------------------------------------------------------------------------------------------------------------
    Sub importaDTNegozi(ByVal DT As DataTable)
        ' OperazioneCompletata is raised in Finally, so listeners get it even when a row fails;
        ' rows before the failing one have already been passed to NegMan.nuovo.
        Try

            Dim NegMan As NegoziManager = New NegoziManager
            Dim Negozio As NegoziManager.Negozio
            Dim r As DataRow
            Dim intAvanzamento As Integer
            For Each r In DT.Rows
                ' The domain object is built from the columns by name, so the incoming table must
                ' contain every column read here.
                Negozio = New NegoziManager.Negozio(r.Item("IDNegozio"), r.Item("IDCliente"), r.Item("Descrizione"), r.Item("Indirizzo"), r.Item("Citta"), r.Item("CAP"), r.Item("Provincia"), r.Item("Paese"))
                NegMan.nuovo(Negozio)
                'Genera eventi operazione in corso
                intAvanzamento += 1
                ' Progress is the count of rows done out of the total; an empty table raises no
                ' progress events, only the completion event.
                RaiseEvent OperazioneInCorso(intAvanzamento, DT.Rows.Count)
            Next
        Catch ex As Exception
            Throw New Exception("Errore durante l'importazione dei Negozi: ", ex)
        Finally
            RaiseEvent OperazioneCompletata()
        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    'i m p o r t a D T D e s v a r
    '-----------------------------------------------------------------------------------------------------------
    'Importa un datatable delle desvar, le scansione e le importa nella applicazione
    '--------------------------------------------------------------------------------------------------------------
    ' @DT Datatable della tabella Importata
    '------------------------------------------------------------------------------------------------------------
    Sub importaDTDesVar(ByVal DT As DataTable)
        Dim DesVarMan As fendalia.common.DesvarManager
        Dim DesVar As fendalia.common.DesvarManager.DesVar
        Dim r As DataRow
        Try
            Dim intAvanzamento As Integer
            DesVarMan = New fendalia.common.DesvarManager()
            For Each r In DT.Rows
                ' Note the argument order: ID is passed last to the DesVar constructor, after
                ' Chiave, Codice, Descrizione and Sequenza.
                DesVar = New fendalia.common.DesvarManager.DesVar(r.Item("Chiave"), r.Item("Codice"), r.Item("Descrizione"), r.Item("Sequenza"), r.Item("ID"))

                DesVarMan.nuovo(DesVar)
                intAvanzamento += 1
                ' As with Negozi, one progress event is raised per row, and the completion event
                ' follows in Finally whether or not every row succeeded.
                RaiseEvent OperazioneInCorso(intAvanzamento, DT.Rows.Count)
            Next
        Catch ex As Exception
            Throw New Exception("Errore durante l'importazione di DesVar: ", ex)
        Finally
            RaiseEvent OperazioneCompletata()
        End Try

    End Sub

    ''' <summary>
    ''' Handles the class's own completion event; the body is empty, so raising the event has no
    ''' effect inside this class.
    ''' </summary>
    Private Sub SyncManager_OperazioneCompletata() Handles Me.OperazioneCompletata

    End Sub
End Class
End Namespace
