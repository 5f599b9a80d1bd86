' Keeps the Desvar table's entries, which are grouped by Chiave, identified within a group by
' Codice and ordered by Sequenza. The constructor prepares the parameterized commands once, and
' every call binds them to its own freshly opened connection. nuovo works as an upsert inside a
' transaction: it tries an UPDATE first and INSERTs only when no row matched. leggi returns the
' entries of one Chiave, optionally narrowed to one Codice. DesVar is the read-only value passed
' in and out, and a Sequenza of -99 asks nuovo to choose the sequence itself.
Imports Scontistica.fendalia.common.SQLDatabase
Imports System.Data.Common
Imports System.Transactions

Namespace fendalia.common
    Public Class DesvarManager
        ''' <summary>
        ''' The command objects are built once by init and reused by every call on this instance,
        ''' and each method points their Connection at its own connection before executing them.
        ''' </summary>
        Private cmdNuovo As DbCommand
        Private cmdAggiorna As DbCommand
        Private cmdLeggi As DbCommand
        Private cmdLeggisequenza As DbCommand
        Private cmdLeggiChiaveCodice As DbCommand
        ''' ----------------------------------------------------------------------------
        ''' <summary>		
        ''' Costruttore sputtanato con mio codice! </summary>
        ''' ----------------------------------------------------------------------------
        Public Sub New()

            ' Both nuovo and leggi look parameters up by name, so these commands must exist before
            ' either method is called.
            init()

        End Sub
        Private Sub init()

            'COMMAND NUOVO
            cmdNuovo = MyCastDB.NuovoCommand( _
             "INSERT INTO Desvar ( Chiave, Codice, Descrizione, Sequenza, UserIns, DataIns )" & _
             " VALUES(" & _
             " @Chiave, @Codice, @Descrizione, @Sequenza, @UserIns, @DataIns" & _
             " )")

            ' These names must match the placeholders in the SQL text exactly, because nuovo and
            ' leggi later index Parameters by the same strings.
            cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@Chiave", MyCastDB.tipiDati.Testo, 50))
            cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@Codice", MyCastDB.tipiDati.Testo, 50))
            cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@Descrizione", MyCastDB.tipiDati.Testo, 50))
            cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@Sequenza", MyCastDB.tipiDati.Intero, 50))

            'unico utente nou verra inserito nelle modifche
            cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@UserIns", MyCastDB.tipiDati.Testo, 50))
            ' UserIns and DataIns are written only by the insert, while the update writes UserMod
            ' and DataMod, so the original insert information survives later updates.
            cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@DataIns", MyCastDB.tipiDati.Data, 50))

            'COMMAND AGGIORNA
            cmdAggiorna = MyCastDB.NuovoCommand("UPDATE Desvar SET Descrizione = @Descrizione, Sequenza = @Sequenza, UserMod = @UserMod, DataMod = @DataMod " & _
                                                    " WHERE ( Chiave = @Chiave AND Codice = @Codice )")
            ' Parameters are added in the order their placeholders appear in the UPDATE text, with
            ' the key columns last to match the WHERE clause.
            cmdAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@Descrizione", MyCastDB.tipiDati.Testo, 50))
            cmdAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@Sequenza", MyCastDB.tipiDati.Intero, 50))
            cmdAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@UserMod", MyCastDB.tipiDati.Testo, 50))
            cmdAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@DataMod", MyCastDB.tipiDati.Data, 50))
            cmdAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@Chiave", MyCastDB.tipiDati.Testo, 50))
            cmdAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@Codice", MyCastDB.tipiDati.Testo, 50))

            'COMMAND LEGGI
            cmdLeggi = MyCastDB.NuovoCommand("SELECT [ID], [Codice],[Descrizione],[Sequenza],[UserIns],[DataIns],[UserMod],[DataMod] FROM [Desvar] WHERE ( Chiave = @Chiave ) ORDER BY Sequenza")
            ' Chiave is not selected because leggi copies its own argument into every returned
            ' DesVar.
            cmdLeggi.Parameters.Add(MyCastDB.NuovoParametro("@Chiave", MyCastDB.tipiDati.Testo, 50))

            'COMMAND LEGGI Chiave e Codice
            cmdLeggiChiaveCodice = MyCastDB.NuovoCommand("SELECT [ID], [Codice], [Descrizione],[Sequenza],[UserIns],[DataIns],[UserMod],[DataMod] FROM [Desvar] WHERE ( Chiave = @Chiave AND Codice = @Codice ) ORDER BY Sequenza")
            ' Selects the same columns as cmdLeggi but narrowed to one Codice; leggi uses it for
            ' filtered reads and nuovo uses it to fetch the stored Sequenza.
            cmdLeggiChiaveCodice.Parameters.Add(MyCastDB.NuovoParametro("@Chiave", MyCastDB.tipiDati.Testo, 50))
            cmdLeggiChiaveCodice.Parameters.Add(MyCastDB.NuovoParametro("@Codice", MyCastDB.tipiDati.Testo, 50))

            'COMMAND LEGGI SEQUENZA
            cmdLeggisequenza = MyCastDB.NuovoCommand("SELECT MAX(Sequenza) as NewSequenza FROM Desvar WHERE ( Chiave = @Chiave )")
            ' MAX returns a single row even when the Chiave has no entries, with NULL as its
            ' value.
            cmdLeggisequenza.Parameters.Add(MyCastDB.NuovoParametro("@Chiave", MyCastDB.tipiDati.Testo, 50))

        End Sub

        ''' ----------------------------------------------------------------------------
        ''' <summary>		
        ''' Nuovo</summary>
        ''' <param name="DesVar"></param>
        ''' ----------------------------------------------------------------------------
        Public Sub nuovo(ByVal DesVar As DesVar)
            ' Required joins an ambient transaction if one exists and otherwise starts a new one;
            ' nothing is committed unless Complete is reached.
            Using tx1 As New TransactionScope(TransactionScopeOption.Required, objTO)
                'APRO CONNESSIONE
                Try
                    ' The connection is opened inside the scope so that its commands take part in
                    ' the transaction.
                    Using mydbconnection As DbConnection = getNewOpenConnection()
                        'uso il comando Update nel caso di errore probabliemnte il record è gia esistente e percio lo devo solo modificare
                        cmdAggiorna.Connection = mydbconnection
                        cmdAggiorna.Parameters("@Descrizione").Value = DesVar.Descrizione
                        ' For example, New DesVar("K", "C", "D") carries Sequenza -99, so the
                        ' stored value is looked up instead of being overwritten.
                        If DesVar.Sequenza <> -99 Then
                            cmdAggiorna.Parameters("@Sequenza").Value = DesVar.Sequenza
                        Else
                            ' -99 (three-argument DesVar): an entry already saved keeps its
                            ' Sequenza.
                            cmdLeggiChiaveCodice.Connection = mydbconnection
                            cmdLeggiChiaveCodice.Parameters("@Chiave").Value = DesVar.Chiave
                            cmdLeggiChiaveCodice.Parameters("@Codice").Value = DesVar.Codice
                            Using dr As DbDataReader = cmdLeggiChiaveCodice.ExecuteReader()
                                ' If a matching row exists, its own Sequenza is written back
                                ' unchanged; otherwise -99 is bound, the update matches nothing
                                ' and the insert branch replaces it; the reader is closed by Using
                                ' before the update runs on the same connection.
                                cmdAggiorna.Parameters("@Sequenza").Value = If(dr.Read(), dr("Sequenza"), DesVar.Sequenza)
                            End Using
                        End If
                        cmdAggiorna.Parameters("@UserMod").Value = CurrentUser.GetInstance().Nome
                        cmdAggiorna.Parameters("@DataMod").Value = Now
                        cmdAggiorna.Parameters("@Chiave").Value = DesVar.Chiave
                        cmdAggiorna.Parameters("@Codice").Value = DesVar.Codice

                        'se non lo modifica provo ad inserirlo
                        If cmdAggiorna.ExecuteNonQuery = 0 Then
                            cmdNuovo.Connection = mydbconnection
                            cmdNuovo.Parameters("@Chiave").Value = DesVar.Chiave
                            cmdNuovo.Parameters("@Codice").Value = DesVar.Codice
                            cmdNuovo.Parameters("@Descrizione").Value = DesVar.Descrizione
                            If DesVar.Sequenza <> -99 Then
                                cmdNuovo.Parameters("@Sequenza").Value = DesVar.Sequenza
                            Else
                                Dim sequenza As Integer
                                cmdLeggisequenza.Connection = mydbconnection
                                cmdLeggisequenza.Parameters("@Chiave").Value = DesVar.Chiave
                                ' Example: with a largest Sequenza of 4 the new entry gets 5; with
                                ' no entries the NULL converts to text that doesn't parse,
                                ' sequenza stays 0 and the first entry gets 1.
                                Integer.TryParse(cmdLeggisequenza.ExecuteScalar.ToString, sequenza)
                                cmdNuovo.Parameters("@Sequenza").Value = sequenza + 1
                            End If


                            'unico utente nou verra inserito nelle modifche
                            cmdNuovo.Parameters("@UserIns").Value = CurrentUser.GetInstance.Nome
                            cmdNuovo.Parameters("@DataIns").Value = Now
                            cmdNuovo.ExecuteNonQuery()

                        End If

                    End Using
                    'COMMITTO EVENTUALI MODIFICHE AL DATABASE
                    tx1.Complete()

                Catch ex As Exception
                    ' The original error is kept as the inner exception; because Complete was not
                    ' reached, disposing the scope rolls back any partial update or insert.
                    Throw New Exception("Errore nella creazione della nuova chiave in desvar.", ex)
                End Try
                'DA QUI IN AVANTI NN USO LA CONNESSIONE APERTA
            End Using

        End Sub

        ''' ----------------------------------------------------------------------------
        ''' <summary>		
        ''' Legge le voci di una chiave, eventualmente filtrate per codice</summary>
        ''' <param name="Chiave"></param>
        ''' <returns>List(Of DesVar)</returns>
        ''' ----------------------------------------------------------------------------
        Public Function leggi(ByVal Chiave As String, Optional ByVal Codice As String = "") As List(Of DesVar)
            ' Declared outside the Using so that the Finally block can still reach the reader and
            ' close it.
            Dim dr As DbDataReader = Nothing
            Dim listReturn As New List(Of DesVar)

            Try
                'USO TRY CATCH INVECE DEL PER NON CHIUDERE NUOVI IN QUANTO FA TUTTO LUI E NN DEVO CHIUDERLO MANUALMENTE
                Using mydbconnection As DbConnection = getNewOpenConnection()

                    ' An omitted Codice means no filter; in VB Nothing compares equal to "", so
                    ' passing Nothing also reads the whole Chiave.
                    If Codice <> "" Then
                        cmdLeggiChiaveCodice.Connection = mydbconnection
                        cmdLeggiChiaveCodice.Parameters("@Chiave").Value = Chiave
                        cmdLeggiChiaveCodice.Parameters("@Codice").Value = Codice
                        dr = cmdLeggiChiaveCodice.ExecuteReader()
                    Else
                        cmdLeggi.Connection = mydbconnection
                        cmdLeggi.Parameters("@Chiave").Value = Chiave
                        dr = cmdLeggi.ExecuteReader()
                    End If
                    'ALIMENTO IL LISTRETURN
                    Do While dr.Read
                        ' CStr and CInt throw on a NULL column, and that exception reaches the
                        ' Catch, making the whole call return Nothing.
                        listReturn.Add(New DesVar(Chiave, CStr(dr("Codice")), CStr(dr("Descrizione")), CInt(dr("Sequenza")), CInt(dr("ID"))))
                    Loop
                    dr.Close()
                    ' The list is captured as the return value here, so setting listReturn to
                    ' Nothing in Finally doesn't change what the caller receives.
                    Return listReturn
                End Using
            Catch ex As Exception
                ' Any failure yields Nothing, while a Chiave with no entries yields an empty list,
                ' so callers must handle both cases.
                Return Nothing
            Finally
                'IN OGNI CASO CHIUDO IL DATAREADER
                If Not dr Is Nothing Then
                    ' On success the reader was already closed above; this covers the paths where
                    ' an exception interrupted the loop.
                    If Not dr.IsClosed Then
                        dr.Close()
                    End If
                End If

                'E DISTRUGGO LA LISTA SE PER CASO SI E' CREATA
                listReturn = Nothing
            End Try

        End Function

        Public Class DesVar
#Region "Properties"
            ''' <summary>
            ''' mID stays 0 for objects built with the three-argument constructor, and nuovo never
            ''' reads it.
            ''' </summary>
            Dim mID As Integer
            Dim mChiave As String
            Dim mCodice As String
            Dim mDescrizione As String
            Dim mSequenza As Integer

            ReadOnly Property ID() As Integer
                Get
                    Return mID
                End Get
            End Property
            ReadOnly Property Chiave() As String
                Get
                    Return mChiave
                End Get
            End Property
            ReadOnly Property Codice() As String
                Get
                    Return mCodice
                End Get
            End Property
            ReadOnly Property Descrizione() As String
                Get
                    Return mDescrizione
                End Get
            End Property
            ReadOnly Property Sequenza() As Integer
                Get
                    Return mSequenza
                End Get
            End Property
#End Region

            ''' <summary>
            ''' leggi uses this constructor, filling every field from the row it read.
            ''' </summary>
            Public Sub New(ByVal Chiave As String, ByVal Codice As String, ByVal Descrizione As String, ByVal Sequenza As Integer, ByVal ID As Integer)
                mChiave = Chiave
                mCodice = Codice
                mDescrizione = Descrizione
                mSequenza = Sequenza
                mID = ID

            End Sub

            Public Sub New(ByVal Chiave As String, ByVal Codice As String, ByVal Descrizione As String)
                mChiave = Chiave
                mCodice = Codice
                mDescrizione = Descrizione
                ' -99 marks the sequence as unset for nuovo; passing -99 through the five-argument
                ' constructor has the same effect there.
                mSequenza = -99
            End Sub

        End Class

    End Class

End Namespace
