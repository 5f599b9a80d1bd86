Imports System.Transactions
Imports System.Data.Common
Imports Scontistica.fendalia.common



Namespace Manager

    ''' <summary>
    ''' Data-access layer for shops, their operators and their brand links. The constructor prepares
    ''' the reusable commands once, and each method then binds parameter values and a freshly opened
    ''' connection before executing. The commands and their parameter values live in instance
    ''' fields, so calls on one instance must not overlap, or one call's values can overwrite
    ''' another's before they execute.
    ''' </summary>
    Public Class NegoziManager

#Region "Dichiarazioni"

        ''' <summary>
        ''' init builds each of these commands with its SQL text and typed parameters, so the
        ''' methods only assign Value and Connection. A command used before init has run would be
        ''' Nothing.
        ''' </summary>
        Dim cmdNuovo As DbCommand
        Dim cmdModifica As DbCommand
        Dim cmdLeggi As DbCommand
        Dim cmdCancella As DbCommand
        Dim cmdCancellaOperatori As DbCommand
        Dim cmdCancellaMarchi As DbCommand
        Dim cmdCancellaGiacenze As DbCommand
        Dim cmdControllaMovimenti As DbCommand
        Dim cmdLeggiNegozi As DbCommand
        Dim cmdLeggiOperatori As DbCommand
        Dim cmdModificaOperatore As DbCommand
        Dim cmdNuovoOperatore As DbCommand
        Dim cmdCancellaOperatore As DbCommand
        Dim cmdAssociaMarchio As DbCommand
        Dim cmdLeggiMarchi As DbCommand

#End Region

#Region "New"
        ''' <summary>
        ''' init must run here because the methods use the command fields it fills.
        ''' </summary>
        Sub New()
            init()
        End Sub


        ''' <summary>
        ''' Read-only snapshot of one shop row plus its seasons. Building one runs a database query,
        ''' so each Negozio produced by ListaNegozi or leggiNegozio costs one extra round trip to
        ''' load Stagione rows.
        ''' </summary>
        Public Class Negozio
            ''' <summary>
            ''' Per-instance SELECT for this shop's seasons. init creates it, and every
            ''' CaricaStagioni call runs it again with the current shop code.
            ''' </summary>
            Private comStagioni As DbCommand

            ''' <summary>
            ''' Key passed to MyLog when loading seasons fails.
            ''' </summary>
            Dim strChiave_log As String = "Negozio"
            Private mIdNegozio As String
            Private mIDCliente As Long
            Private mDescrizione As String
            Private mIndirizzo As String
            Private mCitta As String
            Private mCAP As String
            Private mProvincia As String
            Private mPaese As String
            ''' <summary>
            ''' CaricaStagioni replaces this with a new list on each call. A caller holding the
            ''' reference returned earlier by Stagioni keeps the old contents after a reload.
            ''' </summary>
            Private mStagioni As List(Of Stagione)
            ''' <summary>
            ''' Read from CFGManager when the object is created, so every Negozio carries the same
            ''' value whatever its shop code.
            ''' </summary>
            Private mFTPpassword As String = CFGManager.FTPPassword

            Public ReadOnly Property Stagioni As List(Of Stagione)
                Get
                    Return Me.mStagioni
                End Get
            End Property

            Public ReadOnly Property CodiceNegozio() As String
                Get
                    Return mIdNegozio
                End Get

            End Property

            Public ReadOnly Property Cliente() As Long
                Get
                    Return Me.mIDCliente
                End Get
            End Property

            Public ReadOnly Property Descrizione() As String
                Get
                    Return Me.mDescrizione
                End Get
            End Property

            Public ReadOnly Property Indirizzo() As String
                Get
                    Return mIndirizzo
                End Get
            End Property

            Public ReadOnly Property Citta() As String
                Get
                    Return mCitta
                End Get
            End Property

            Public ReadOnly Property CAP() As String

                Get
                    Return mCAP
                End Get

            End Property

            Public ReadOnly Property Provincia() As String

                Get
                    Return mProvincia
                End Get

            End Property

            Public ReadOnly Property Paese() As String

                Get
                    Return mPaese
                End Get

            End Property

            Public ReadOnly Property FTPPassword() As String

                Get
                    Return mFTPpassword
                End Get

            End Property


            ''' <summary>
            ''' Only the shop code and customer ID are required; the other fields default to empty
            ''' strings. The order of calls matters: init creates comStagioni, which CaricaStagioni
            ''' needs. The seasons are therefore loaded from the database before the constructor
            ''' returns, and a load failure makes construction itself throw.
            ''' </summary>
            Public Sub New(ByVal CodiceNegozio As String, ByVal CodiceCliente As Long, Optional ByVal Descrizione As String = "", Optional ByVal Indirizzo As String = "", Optional ByVal Citta As String = "", Optional ByVal CAP As String = "", Optional ByVal Provincia As String = "", Optional ByVal Paese As String = "")
                mIdNegozio = CodiceNegozio
                mIDCliente = CodiceCliente
                mDescrizione = Descrizione
                mIndirizzo = Indirizzo
                mCitta = Citta
                mCAP = CAP
                mProvincia = Provincia
                mPaese = Paese
                init()
                Me.CaricaStagioni()
            End Sub


            ''' <summary>
            ''' The query binds only the shop code, as text of size 10. It sorts by year descending,
            ''' then by the Stagione column, and this fixes the order of the Stagioni list.
            ''' </summary>
            Private Sub init()
                Dim strSelect As String
                strSelect = "SELECT " _
                                   & "[IDStagione],[IDNegozio],[DataInizio],[DataFine],[Anno],[Stagione],[Nota1],[Nota2],[Nota3],[UserIns],[DataIns],[UserMod],[DataMod] " _
                            & "FROM Stagione  " _
                            & "WHERE IDNegozio=@Negozio " _
                            & "ORDER BY ANNO Desc, Stagione"

                Me.comStagioni = MyCastDB.NuovoCommand(strSelect)
                Me.comStagioni.Parameters.Add(MyCastDB.NuovoParametro("@Negozio", MyCastDB.tipiDati.Testo, 10))
            End Sub


            ''' <summary>
            ''' Rebuilds the season list from scratch. Enum.Parse turns each row's Stagione text
            ''' into TipoStagione, so a value that is neither a member name nor a number fails the
            ''' whole load. Anno is passed on as a string.
            ''' </summary>
            Public Sub CaricaStagioni()
                Dim dr As DbDataReader = Nothing
                Dim mStagione As Stagione
                ' The list is replaced before the query runs, so if reading fails midway mStagioni
                ' keeps only the rows read so far.
                mStagioni = New List(Of Stagione)
                Me.comStagioni.Parameters("@Negozio").Value = Me.CodiceNegozio
                ' The connection is opened inside an ambient scope built with SQLDatabase.objTO.
                ' Complete is reached only after the reader has finished; if an exception skips
                ' it, disposing the scope rolls the scope back.
                Using objTrans As New Transactions.TransactionScope(Transactions.TransactionScopeOption.Required, SQLDatabase.objTO)
                    Try
                        Using oConnessione As Data.Common.DbConnection = SQLDatabase.getNewOpenConnection
                            Me.comStagioni.Connection = oConnessione
                            dr = Me.comStagioni.ExecuteReader()
                            While dr.Read
                                ' A row with a NULL DataFine is built with Nothing as its end
                                ' date; otherwise the stored date is passed.
                                If dr("DataFine") Is DBNull.Value Then
                                    mStagione = New Stagione(CType([Enum].Parse(GetType(Stagione.TipoStagione), CStr(dr("Stagione"))), Stagione.TipoStagione),
                                                                       CType(dr("DataInizio"), Date), Nothing,
                                                                       CType(dr("Anno"), String))
                                Else
                                    mStagione = New Stagione(CType([Enum].Parse(GetType(Stagione.TipoStagione), CStr(dr("Stagione"))), Stagione.TipoStagione),
                                                                       CType(dr("DataInizio"), Date),
                                                                       CType(dr("DataFine"), Date),
                                                                       CType(dr("Anno"), String))
                                End If
                                mStagioni.Add(mStagione)
                            End While
                            dr.Close()
                        End Using
                        objTrans.Complete()
                    Catch ex As Exception
                        ' The failure is logged under strChiave_log and then rethrown wrapped, so
                        ' callers get an Exception whose InnerException is the original error.
                        MyLog.SystemError(Me.strChiave_log, "Errore nell'eliminazione della stagione", ex)
                        Throw New Exception("Errore nell'eliminazione della stagione", ex)
                    Finally
                        ' Closes the reader only if an exception skipped the Close inside the
                        ' Using block.
                        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
                    End Try
                End Using
            End Sub
            ''' <summary>
            ''' Matches seasons by AnnoStagione alone. For every entry in the current list with the
            ''' same value, Elimina is called on the passed-in object, not on the list entry. The
            ''' reload runs once, after the loop, and only if something matched. Example: with three
            ''' seasons of which one matches, Elimina runs once and the list is reread; with no
            ''' match nothing is deleted and no query runs.
            ''' </summary>
            Public Sub EliminaStagione(ByVal DelStagione As Stagione)
                Dim mSt As Stagione
                Dim bolTrovato As Boolean = False
                For Each mSt In Me.mStagioni
                    If mSt.AnnoStagione = DelStagione.AnnoStagione Then
                        DelStagione.Elimina(Me)
                        bolTrovato = True
                    End If
                Next
                If bolTrovato Then
                    CaricaStagioni()
                End If
            End Sub
            ''' <summary>
            ''' Saves through Salva with this shop as context, then rereads the seasons so Stagioni
            ''' follows the stored sort order rather than insertion order.
            ''' </summary>
            Public Sub InserisciStagione(ByVal AddStagione As Stagione)
                AddStagione.Salva(Me)
                CaricaStagioni()
            End Sub
        End Class

        ''' <summary>
        ''' Plain value holder for one operator row. It does no database work itself; NegoziManager
        ''' builds it from reads and consumes it when saving.
        ''' </summary>
        Public Class Operatore

            Private mIDOperatore As Integer
            Private mIdNegozio As String
            Private mNome As String
            Private mPassword As String
            Private mCodice As String

            Public ReadOnly Property Negozio() As String
                Get
                    Return mIdNegozio
                End Get
            End Property

            Public ReadOnly Property Nome() As String
                Get
                    Return mNome
                End Get
            End Property

            Public ReadOnly Property Codice() As String
                Get
                    Return mCodice
                End Get
            End Property

            Public ReadOnly Property ID As Integer
                Get
                    Return mIDOperatore
                End Get
            End Property

            Public ReadOnly Property Password As String
                Get
                    Return mPassword
                End Get
            End Property

            ''' <summary>
            ''' Copies the values as given. An IDOperatore of zero or less is what nuovoOperatore
            ''' treats as needing an ID from ContatoreManager.
            ''' </summary>
            Public Sub New(ByVal IDOperatore As Integer, ByVal CodiceNegozio As String, Optional ByVal NomeOperatore As String = "", Optional ByVal CodiceOperatore As String = "", Optional ByVal Password As String = "", Optional ByVal ScegliNegozio As Boolean = False)


                mIDOperatore = IDOperatore
                mIdNegozio = CodiceNegozio
                mNome = NomeOperatore
                mCodice = CodiceOperatore
                mPassword = Password
            End Sub

        End Class
#End Region




#Region "Negozi"

        ''' <summary>
        ''' Solo inserimento,  ritorna 0 o 1
        ''' </summary>
        Function nuovo(ByRef Negozio As Negozio) As Integer

            ' Works as an upsert: the UPDATE runs first, and the INSERT runs only when no row has
            ' this IDNegozio. ris stays 0 when an existing shop was updated and becomes the INSERT
            ' row count for a new one. Example: saving an existing code "N01" modifies the row and
            ' returns 0; saving an unknown code returns 1. Failures are wrapped and rethrown,
            ' never returned as 0.
            Dim ris As Integer = 0
            Try
                Using oConnessione As DbConnection = SQLDatabase.getNewOpenConnection
                    Me.cmdModifica.Parameters("@IDCliente").Value = Negozio.Cliente
                    Me.cmdModifica.Parameters("@Descrizione").Value = Negozio.Descrizione
                    Me.cmdModifica.Parameters("@Indirizzo").Value = Negozio.Indirizzo
                    Me.cmdModifica.Parameters("@Citta").Value = Negozio.Citta
                    Me.cmdModifica.Parameters("@CAP").Value = Negozio.CAP
                    Me.cmdModifica.Parameters("@Provincia").Value = Negozio.Provincia
                    Me.cmdModifica.Parameters("@Paese").Value = Negozio.Paese
                    Me.cmdModifica.Parameters("@UserMod").Value = CurrentUser.GetInstance.Nome
                    Me.cmdModifica.Parameters("@DataMod").Value = Now
                    Me.cmdModifica.Parameters("@IDNegozio").Value = Negozio.CodiceNegozio
                    Me.cmdModifica.Connection = oConnessione

                    ' Zero affected rows is the only signal that the shop is new. UserIns and
                    ' DataIns are filled only on the insert path, while UserMod and DataMod only
                    ' take effect when an existing row is updated.
                    If Me.cmdModifica.ExecuteNonQuery() = 0 Then
                        Me.cmdNuovo.Parameters("@IDNegozio").Value = Negozio.CodiceNegozio
                        Me.cmdNuovo.Parameters("@IDCliente").Value = Negozio.Cliente
                        Me.cmdNuovo.Parameters("@Descrizione").Value = Negozio.Descrizione
                        Me.cmdNuovo.Parameters("@Indirizzo").Value = Negozio.Indirizzo
                        Me.cmdNuovo.Parameters("@Citta").Value = Negozio.Citta
                        Me.cmdNuovo.Parameters("@Cap").Value = Negozio.CAP
                        Me.cmdNuovo.Parameters("@Provincia").Value = Negozio.Provincia
                        Me.cmdNuovo.Parameters("@Paese").Value = Negozio.Paese
                        Me.cmdNuovo.Parameters("@UserIns").Value = CurrentUser.GetInstance.Nome
                        Me.cmdNuovo.Parameters("@DataIns").Value = Now()
                        Me.cmdNuovo.Connection = oConnessione
                        ris = Me.cmdNuovo.ExecuteNonQuery()
                    End If
                End Using 'connection
            Catch ex As Exception
                Throw New Exception("Eccezione nell'inserimento del nuovo Negozio", ex)
            End Try
            Return ris
        End Function

        ''' <summary>
        ''' Ritorna 1 se modificato, 0 in caso di errore
        ''' </summary>
        Function modifica(ByRef Negozio As Negozio) As Integer

            ' Returns the UPDATE row count: 1 when a row with this code exists, 0 when none does.
            ' Unlike nuovo it never inserts. Database errors are thrown wrapped rather than
            ' returned as 0, and the audit columns receive the current user's name and the local
            ' time.
            Dim ris As Integer = 0
            Try
                Using oConnessione As DbConnection = SQLDatabase.getNewOpenConnection
                    Me.cmdModifica.Parameters("@IDCliente").Value = Negozio.Cliente
                    Me.cmdModifica.Parameters("@Descrizione").Value = Negozio.Descrizione
                    Me.cmdModifica.Parameters("@Indirizzo").Value = Negozio.Indirizzo
                    Me.cmdModifica.Parameters("@Citta").Value = Negozio.Citta
                    Me.cmdModifica.Parameters("@CAP").Value = Negozio.CAP
                    Me.cmdModifica.Parameters("@Provincia").Value = Negozio.Provincia
                    Me.cmdModifica.Parameters("@Paese").Value = Negozio.Paese
                    Me.cmdModifica.Parameters("@UserMod").Value = CurrentUser.GetInstance.Nome
                    Me.cmdModifica.Parameters("@DataMod").Value = Now
                    Me.cmdModifica.Parameters("@IDNegozio").Value = Negozio.CodiceNegozio
                    Me.cmdModifica.Connection = oConnessione
                    ris = Me.cmdModifica.ExecuteNonQuery()

                End Using 'connection
            Catch ex As Exception
                Throw New Exception("Eccezione nella modifica del Negozio", ex)
            End Try
            Return ris
        End Function

        ''' <summary>
        ''' ritorna il Negozio richiesto
        ''' </summary>
        Function leggiNegozio(ByVal CodiceNegozio As String) As Negozio
            ' Returns Nothing when no row has the code. IDCliente is read with CInt and widened to
            ' the Long the constructor expects. A NULL in any text column makes CStr fail, which
            ' surfaces as the wrapped exception. Building the Negozio also loads its seasons, a
            ' second query.
            Dim oNegozio As Negozio = Nothing
            Dim dr As DbDataReader = Nothing
            Try
                Using oConnessione As DbConnection = SQLDatabase.getNewOpenConnection

                    Me.cmdLeggi.Parameters("@IDNegozio").Value = CodiceNegozio
                    Me.cmdLeggi.Connection = oConnessione
                    dr = Me.cmdLeggi.ExecuteReader()
                    If dr.Read() Then
                        oNegozio = New Negozio(CStr(dr("IDNegozio")), CInt(dr("IDCliente")), CStr(dr("Descrizione")), CStr(dr("Indirizzo")), CStr(dr("Citta")), CStr(dr("CAP")), CStr(dr("Provincia")), CStr(dr("Paese")))
                    End If
                    dr.Close()
                End Using

            Catch ex As Exception
                Throw New Exception("Eccezione nella lettura del Negozio", ex)
            Finally
                ' Closes the reader only when the normal path did not, for example after a failed
                ' cast inside the If.
                If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            End Try
            Return oNegozio

        End Function


#End Region

#Region "Operatori"

        ''' <summary>
        ''' Solo inserimento,  ritorna 0 o 1
        ''' </summary>
        Function nuovoOperatore(ByVal oper As Operatore) As Integer
            ' Follows the same update-then-insert pattern as nuovo, keyed on both IDOperatore and
            ' IDNegozio. If the UPDATE touches a row the method returns 0; otherwise it inserts
            ' and returns the INSERT count. The UPDATE also overwrites UserIns and DataIns, so
            ' those columns hold the values from the latest save.
            Dim ris As Integer = 0
            Try
                Using oConnessione As DbConnection = SQLDatabase.getNewOpenConnection
                    Me.cmdModificaOperatore.Connection = oConnessione
                    Me.cmdModificaOperatore.Parameters("@Codice").Value = oper.Codice
                    Me.cmdModificaOperatore.Parameters("@Password").Value = oper.Password
                    Me.cmdModificaOperatore.Parameters("@IDNegozio").Value = oper.Negozio
                    Me.cmdModificaOperatore.Parameters("@UserIns").Value = CurrentUser.GetInstance.Nome
                    Me.cmdModificaOperatore.Parameters("@DataIns").Value = Now


                    Me.cmdModificaOperatore.Parameters("@IDOperatore").Value = oper.ID
                    Me.cmdModificaOperatore.Parameters("@Commesso").Value = oper.Nome

                    If Me.cmdModificaOperatore.ExecuteNonQuery() = 0 Then

                        ' A positive ID is kept as given; zero or a negative ID is replaced by the
                        ' value ContatoreManager returns for the "Operatore" key, read on the same
                        ' connection. Example: Operatore(7, "N01") with no matching row is
                        ' inserted as 7, while Operatore(0, "N01") takes the counter's value.
                        If oper.ID > 0 Then
                            Me.cmdNuovoOperatore.Parameters("@IDOperatore").Value = oper.ID
                        Else
                            Me.cmdNuovoOperatore.Parameters("@IDOperatore").Value = ContatoreManager.getInstance.getLngContatore(oConnessione, "Operatore")
                        End If

                        Me.cmdNuovoOperatore.Parameters("@Commesso").Value = oper.Nome
                        Me.cmdNuovoOperatore.Parameters("@Codice").Value = oper.Codice
                        Me.cmdNuovoOperatore.Parameters("@Password").Value = oper.Password
                        Me.cmdNuovoOperatore.Parameters("@IDNegozio").Value = oper.Negozio

                        Me.cmdNuovoOperatore.Parameters("@UserIns").Value = CurrentUser.GetInstance.Nome
                        Me.cmdNuovoOperatore.Parameters("@DataIns").Value = Now
                        Me.cmdNuovoOperatore.Connection = oConnessione
                        ris = Me.cmdNuovoOperatore.ExecuteNonQuery()
                    End If
                End Using
            Catch ex As Exception
                Throw New Exception("Eccezione nell'inserimento del nuovo operatore Negozio", ex)
            End Try
            Return ris
        End Function

        ''' <summary>
        ''' Lists a shop's operators whose Codice is not 'OLD'. On any failure, including a NULL
        ''' Password that CType cannot convert to String, it returns Nothing instead of throwing.
        ''' Callers must therefore tell Nothing (error) apart from an empty list (no operators).
        ''' </summary>
        Function ListaOperatoriNegozio(ByVal CodiceNegozio As String) As List(Of Operatore)
            Dim ris As New List(Of Operatore)
            Dim dr As DbDataReader = Nothing
            Try

                Using oConnessione As DbConnection = SQLDatabase.getNewOpenConnection
                    Me.cmdLeggiOperatori.Parameters("@IDNegozio").Value = CodiceNegozio
                    Me.cmdLeggiOperatori.Connection = oConnessione
                    dr = Me.cmdLeggiOperatori.ExecuteReader()
                    While dr.Read()
                        ' Codice is checked for DBNull before conversion and falls back to an
                        ' empty string.
                        ris.Add(New Operatore(CType(dr("IDOperatore"), Integer), CStr(dr("IDNegozio")), CStr(dr("Commesso")), If(dr("Codice") IsNot DBNull.Value, CType(dr("Codice"), String), ""), CType(dr("Password"), String)))
                    End While
                    dr.Close()
                End Using


            Catch ex As Exception
                ris = Nothing
            Finally
                If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            End Try
            Return ris

        End Function

        ''' <summary>
        ''' Loads every shop. Each row builds a Negozio whose constructor queries its seasons, so n
        ''' shops cost n+1 queries. Any failure, including one shop's season load, discards the
        ''' whole result and returns Nothing.
        ''' </summary>
        Function ListaNegozi() As List(Of Negozio)
            Dim ris As New List(Of Negozio)
            Dim dr As DbDataReader = Nothing
            Try

                Using oConnessione As DbConnection = SQLDatabase.getNewOpenConnection
                    Me.cmdLeggiNegozi.Connection = oConnessione
                    dr = Me.cmdLeggiNegozi.ExecuteReader()
                    While dr.Read()
                        ris.Add(New Negozio(CStr(dr("IDNegozio")), CInt(dr("IDCliente")), CStr(dr("Descrizione")), CStr(dr("Indirizzo")), CStr(dr("Citta")), CStr(dr("CAP")), CStr(dr("Provincia")), CStr(dr("Paese"))))
                    End While
                    dr.Close()
                End Using


            Catch ex As Exception
                ris = Nothing
            Finally
                If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            End Try
            Return ris

        End Function


        ''' <summary>
        ''' Counts the shop's Movimento rows with one scalar query; cancella uses the count to
        ''' decide whether deletion may proceed.
        ''' </summary>
        Private Function MovimentiAssociati(ByVal CodiceNegozio As String) As Integer
            Dim ris As Integer = 0
            Dim count As Integer = 0
            Try
                Using oConnessione As DbConnection = SQLDatabase.getNewOpenConnection()
                    Me.cmdControllaMovimenti.Connection = oConnessione
                    Me.cmdControllaMovimenti.Parameters("@IDNegozio").Value = CodiceNegozio
                    ' COUNT always yields one row, so an unknown shop code gives 0 rather than an
                    ' empty result.
                    count = CType(Me.cmdControllaMovimenti.ExecuteScalar(), Integer)
                End Using
                ris = count

            Catch ex As Exception
                Throw New Exception("Eccezione nel controllo dei movimenti del Negozio " & CodiceNegozio, ex)
            End Try
            Return ris

        End Function

        ''' <summary>
        ''' The movement check runs before the Try, so NegozioConMovimenti_Exception reaches the
        ''' caller as itself instead of wrapped in the generic Exception. It runs on its own
        ''' connection, outside the delete transaction.
        ''' </summary>
        Public Function cancella(ByVal Negozio As Negozio) As Integer
            If MovimentiAssociati(Negozio.CodiceNegozio) > 0 Then
                Throw New NegozioConMovimenti_Exception("Sono presenti movimenti associati al negozio " & Negozio.CodiceNegozio)
            End If

            ' Receives the row count of the final DELETE on Negozio: 1 when the shop existed, 0
            ' when it did not.
            Dim ris As Integer
            Try

                Using oConnessione As DbConnection = SQLDatabase.getNewOpenConnection()
                    ' One transaction for the four deletes: a failure rolls back the ones done.
                    Dim Transazione As DbTransaction = oConnessione.BeginTransaction()

                    ' Dependent rows go first, in this order: operators, brand links, stock rows
                    ' in Giacenza, and only then the Negozio row itself. Each command is bound to
                    ' the transaction as well as the connection, so all four deletes commit
                    ' together with the Commit after the last one.
                    Me.cmdCancellaOperatori.Connection = oConnessione
                    Me.cmdCancellaOperatori.Transaction = Transazione
                    Me.cmdCancellaOperatori.Parameters("@IDNegozio").Value = Negozio.CodiceNegozio
                    Me.cmdCancellaOperatori.Connection = oConnessione

                    Me.cmdCancellaOperatori.ExecuteNonQuery()

                    Me.cmdCancellaMarchi.Connection = oConnessione
                    Me.cmdCancellaMarchi.Transaction = Transazione
                    Me.cmdCancellaMarchi.Parameters("@IDNegozio").Value = Negozio.CodiceNegozio
                    Me.cmdCancellaMarchi.Connection = oConnessione

                    Me.cmdCancellaMarchi.ExecuteNonQuery()

                    Me.cmdCancellaGiacenze.Connection = oConnessione
                    Me.cmdCancellaGiacenze.Transaction = Transazione
                    Me.cmdCancellaGiacenze.Parameters("@IDNegozio").Value = Negozio.CodiceNegozio
                    Me.cmdCancellaGiacenze.Connection = oConnessione

                    Me.cmdCancellaGiacenze.ExecuteNonQuery()


                    Me.cmdCancella.Connection = oConnessione
                    Me.cmdCancella.Transaction = Transazione
                    Me.cmdCancella.Parameters("@IDNegozio").Value = Negozio.CodiceNegozio
                    Me.cmdCancella.Connection = oConnessione

                    ris = Me.cmdCancella.ExecuteNonQuery()
                    Transazione.Commit()
                End Using
            Catch ex As Exception
                Throw New Exception("Eccezione nella cancellazione del Negozio " & Negozio.CodiceNegozio, ex)
            End Try
            Return ris
        End Function

        ''' <summary>
        ''' MovimentiOperatore throws OperatoreConMovimenti_Exception when the operator appears in
        ''' ScontrinoT or MOMAT. That exception is rethrown unchanged so callers can catch it
        ''' specifically; other failures are wrapped. The method returns the number of rows deleted,
        ''' 0 when no operator with that ID belongs to the shop.
        ''' </summary>
        Public Function cancellaOperatore(ByVal CodiceNegozio As String, ByVal IDOperatore As Integer) As Integer
            Dim ris As Integer
            Dim count As Integer = 0
            Try
                MovimentiOperatore(IDOperatore)
                Using oConnessione As DbConnection = SQLDatabase.getNewOpenConnection()

                    Me.cmdCancellaOperatore.Connection = oConnessione
                    Me.cmdCancellaOperatore.Parameters("@IDNegozio").Value = CodiceNegozio
                    Me.cmdCancellaOperatore.Parameters("@IDOperatore").Value = IDOperatore

                    Me.cmdCancellaOperatore.Connection = oConnessione

                    count = Me.cmdCancellaOperatore.ExecuteNonQuery()
                End Using
                ris = count
            Catch ex As OperatoreConMovimenti_Exception
                Throw ex
            Catch ex As Exception
                Throw New Exception("Eccezione nella cancellazione dell'operatore ID " & IDOperatore.ToString & "  del Negozio " & CodiceNegozio, ex)
            End Try
            Return ris
        End Function

        ''' <summary>
        ''' Builds its command on every call. The UNION yields one count per table, or a single row
        ''' when both counts are equal, because UNION drops duplicate rows. Any row above zero means
        ''' the operator is referenced. Example: counts 0 and 3 give rows 0 and 3, and the 3 raises
        ''' the exception; counts 0 and 0 collapse to one row of 0 and the method returns normally.
        ''' </summary>
        Private Sub MovimentiOperatore(ByVal IDOperatore As Integer)
            Dim Comando As DbCommand = MyCastDB.NuovoCommand("SELECT COUNT ([IDOperatore]) FROM ScontrinoT WHERE ScontrinoT.IDOperatore=@IDOperatore UNION SELECT COUNT ([IDOperatore])FROM MOMAT WHERE MomaT.IDOperatore=@IDOperatore")
            Dim dr As DbDataReader = Nothing
            Comando.Parameters.Add(MyCastDB.NuovoParametro("@IDOperatore", MyCastDB.tipiDati.Intero, 50))

            Try
                Using oConnessione As DbConnection = SQLDatabase.getNewOpenConnection()
                    Comando.Parameters("@IDOperatore").Value = IDOperatore
                    Comando.Connection = oConnessione
                    dr = Comando.ExecuteReader()
                    If dr.HasRows Then
                        Do While dr.Read
                            If CInt(dr(0)) > 0 Then
                                ' The reader is closed and cleared before throwing, so the Finally
                                ' block finds nothing left to close.
                                dr.Close()
                                dr = Nothing
                                Throw New OperatoreConMovimenti_Exception
                            End If
                        Loop
                    End If

                End Using
            Catch ex As Exception
                Throw ex
            Finally
                If dr IsNot Nothing Then
                    If Not dr.IsClosed Then dr.Close()
                    dr = Nothing
                End If
            End Try

        End Sub

        ''' <summary>
        ''' Links one brand, looked up in Desvar by Chiave and Codice, to the shop inside one
        ''' transaction scope. If no Desvar row matches, ExecuteScalar returns Nothing and CInt
        ''' turns it into 0, which is then inserted as IDMarchio. Any failure is wrapped, with the
        ''' brand code and shop in the message.
        ''' </summary>
        Public Sub associaMarchi(ByVal IDNegozio As String, ByVal Chiave As String, ByVal Codice As String)
            Try
                ' Apertura di una transazione
                Using Transaction As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                    ' Apertura connessione
                    Using connection As DbConnection = SQLDatabase.getNewOpenConnection
                        ' Preparazone comando
                        Dim commando As DbCommand = MyCastDB.NuovoCommand("SELECT [ID] FROM [Desvar] WHERE Chiave = @Chiave AND Codice = @Codice", connection)
                        ' Aggiunta parametri
                        commando.Parameters.Add(MyCastDB.NuovoParametro("@Chiave", MyCastDB.tipiDati.Testo, 50))
                        commando.Parameters.Add(MyCastDB.NuovoParametro("@Codice", MyCastDB.tipiDati.Testo, 50))

                        ' Passaggio parametri
                        commando.Parameters("@Chiave").Value = Chiave
                        commando.Parameters("@Codice").Value = Codice

                        ' Lettura marchio
                        Dim IDMarchio As Integer = CInt(commando.ExecuteScalar)

                        ' Inserimento marchio
                        Me.cmdAssociaMarchio.Connection = connection
                        Me.cmdAssociaMarchio.Parameters("@IDNegozio").Value = IDNegozio
                        Me.cmdAssociaMarchio.Parameters("@IDMarchio").Value = IDMarchio
                        Me.cmdAssociaMarchio.Connection = connection
                        Me.cmdAssociaMarchio.ExecuteNonQuery()

                    End Using

                    ' Complete is called after the connection is disposed but before the scope
                    ' ends. An exception that skips it makes the scope roll back the insert.
                    Transaction.Complete()
                End Using
            Catch ex As Exception
                Throw New Exception("Eccezione nell'associazione del marchio " & Codice & " al Negozio " & IDNegozio, ex)
            End Try

        End Sub

        ''' <summary>
        ''' Rewrites the selection flag in two separate transactions: the first clears Selezionato
        ''' on every shop, the second sets it to 1 for the listed codes. Both steps swallow their
        ''' exceptions, so the first commit stands even if the second fails, leaving no shop
        ''' selected.
        ''' </summary>
        Public Sub setSelezionati(ByVal lstNegozi As List(Of String))
            'deseziona tutti
            Try
                ' Apertura di una transazione
                Using Transaction As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                    ' Apertura connessione
                    Using connection As DbConnection = SQLDatabase.getNewOpenConnection
                        ' Preparazone comando
                        Dim commando As DbCommand = MyCastDB.NuovoCommand("UPDATE Negozio set Selezionato=0", connection)
                        commando.ExecuteNonQuery()
                    End Using
                    Transaction.Complete()
                End Using
            Catch ex As Exception
            End Try
            ' Builds one named parameter per code. Example: {"N01","N02"} gives "(@Negozio0,
            ' @Negozio1, ", which the Substring trims to "(@Negozio0, @Negozio1)". An empty list
            ' leaves just "(", so Substring gets a negative length and throws. The Catch swallows
            ' that, and the call ends with every shop deselected.
            Try
                Using Transaction As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                    ' Apertura connessione
                    Using connection As DbConnection = SQLDatabase.getNewOpenConnection
                        Dim stringa As String = "("
                        For i As Integer = 0 To lstNegozi.Count - 1
                            stringa = stringa & "@Negozio" & i.ToString & ", "
                        Next
                        stringa = stringa.Substring(0, stringa.Length - 2) & ")" 'leva ultima ", " e aggiunge ")" di chiusura lista
                        Dim strComando = "UPDATE Negozio set Selezionato=1 WHERE IDNegozio IN " & stringa
                        ' Preparazone comando
                        Dim commando As DbCommand = MyCastDB.NuovoCommand(strComando, connection)
                        For i As Integer = 0 To lstNegozi.Count - 1
                            ' Each code is bound as a text parameter of size 10, the same size
                            ' used for IDNegozio in the other commands, rather than being
                            ' concatenated into the SQL.
                            commando.Parameters.Add(MyCastDB.NuovoParametro("@Negozio" & i.ToString, MyCastDB.tipiDati.Testo, 10))
                            commando.Parameters("@Negozio" & i.ToString).Value = lstNegozi(i).ToString
                        Next
                        commando.ExecuteNonQuery()
                    End Using
                    Transaction.Complete()
                End Using
            Catch ex As Exception

            End Try
        End Sub


        ''' <summary>
        ''' Returns the codes flagged Selezionato=1, in reader order. On any failure it returns an
        ''' empty list, so an error looks the same as no selection.
        ''' </summary>
        Public Function getSelezionati() As List(Of String)
            Dim DR As DbDataReader = Nothing
            Dim selezionati As New List(Of String)
            Try
                ' Apertura di una transazione
                Using Transaction As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                    ' Apertura connessione
                    Using connection As DbConnection = SQLDatabase.getNewOpenConnection
                        ' Preparazone comando
                        Dim commando As DbCommand = MyCastDB.NuovoCommand("SELECT IDNegozio FROM Negozio WHERE Selezionato=1", connection)
                        DR = commando.ExecuteReader
                        While DR.Read
                            selezionati.Add(DR.Item(0).ToString)
                        End While
                        DR.Close()
                    End Using
                    Transaction.Complete()
                End Using
                Return selezionati
            Catch ex As Exception
                Return New List(Of String)
            Finally
                If DR IsNot Nothing AndAlso Not DR.IsClosed Then DR.Close()
            End Try
        End Function

        ''' <summary>
        ''' Same pattern as getSelezionati without a filter: every shop code, or an empty list on
        ''' failure.
        ''' </summary>
        Public Function getListaCodiciNegozi() As List(Of String)
            Dim DR As DbDataReader = Nothing
            Dim selezionati As New List(Of String)
            Try
                ' Apertura di una transazione
                Using Transaction As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                    ' Apertura connessione
                    Using connection As DbConnection = SQLDatabase.getNewOpenConnection
                        ' Preparazone comando
                        Dim commando As DbCommand = MyCastDB.NuovoCommand("SELECT IDNegozio FROM Negozio", connection)
                        DR = commando.ExecuteReader
                        While DR.Read
                            selezionati.Add(DR.Item(0).ToString)
                        End While
                        DR.Close()
                    End Using
                    Transaction.Complete()
                End Using
                Return selezionati
            Catch ex As Exception
                Return New List(Of String)
            Finally
                If DR IsNot Nothing AndAlso Not DR.IsClosed Then DR.Close()
            End Try
        End Function

        ''' <summary>
        ''' Reads the selection once, then checks each grid row whose cell at intColonnaCodice
        ''' matches a selected code; other rows keep their current state and are never unchecked.
        ''' For each row, strConfronto is set before Find runs CercaConfronto. Example: with {"N01"}
        ''' selected, a row showing "N01" is checked and a row showing "N02" is left untouched.
        ''' </summary>
        Public Sub ImpostaSelezionatiSuGriglia(ByRef grdApp As Janus.Windows.GridEX.GridEX, ByVal intColonnaCodice As Integer)
            Dim listaNegoziSelezionati As List(Of String) = Me.getSelezionati
            Dim row As Janus.Windows.GridEX.GridEXRow
            For Each row In grdApp.GetRows
                strConfronto = row.Cells(intColonnaCodice).Value.ToString
                If listaNegoziSelezionati.Find(AddressOf CercaConfronto) = strConfronto Then
                    row.CheckState = Janus.Windows.GridEX.RowCheckState.Checked
                End If
            Next
        End Sub

        ''' <summary>
        ''' Shared between ImpostaSelezionatiSuGriglia and CercaConfronto because List.Find takes a
        ''' one-argument predicate, so it must be set before each Find.
        ''' </summary>
        Private strConfronto As String
        ''' <summary>
        ''' String.CompareTo is a culture-sensitive comparison, so equality here follows the current
        ''' culture's rules rather than ordinal ones.
        ''' </summary>
        Private Function CercaConfronto(ByVal s As String) As Boolean
            If strConfronto.CompareTo(s) = 0 Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Associa una lista di marchi al negozio
        ''' </summary>
        ''' <returns>numero di marchi associati</returns>
        Function associaMarchi(ByVal CodiceNegozio As String, ByVal Marchi As List(Of Marchio)) As Integer
            ' Replaces the shop's whole brand set: it deletes every existing link, then inserts
            ' one row per brand, all within one scope. The result is the sum of insert counts,
            ' e.g. 3 for three brands, and an empty list removes all links and returns 0. On
            ' failure Complete is skipped, the scope rolls back so the old links remain, and 0 is
            ' returned, the same value as for an empty list.
            Dim ris As Integer
            Dim count As Integer = 0
            Try
                Using Transaction As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                    Using oConnessione As DbConnection = SQLDatabase.getNewOpenConnection()
                        Me.cmdCancellaMarchi.Connection = oConnessione
                        Me.cmdCancellaMarchi.Parameters("@IDNegozio").Value = CodiceNegozio
                        Me.cmdCancellaMarchi.Connection = oConnessione
                        Me.cmdCancellaMarchi.ExecuteNonQuery()
                        Me.cmdAssociaMarchio.Connection = oConnessione
                        For Each Marchio As Marchio In Marchi
                            Me.cmdAssociaMarchio.Parameters("@IDMarchio").Value = Marchio.ID
                            Me.cmdAssociaMarchio.Parameters("@IDNegozio").Value = CodiceNegozio
                            Me.cmdAssociaMarchio.Connection = oConnessione
                            count += Me.cmdAssociaMarchio.ExecuteNonQuery()


                        Next
                    End Using
                    Transaction.Complete()
                End Using
                ris = count
            Catch ex As Exception
                ris = 0
            End Try
            Return ris
        End Function

        ''' <summary>
        ''' Associa  al negozio  UN marchio (non accumula i marchi)
        ''' </summary>
        ''' <returns>numero di marchi associati</returns>
        Function associaMarchio(ByVal CodiceNegozio As String, ByVal nuovoMarchio As Marchio) As Integer
            ' Adds one link without touching the others, and returns 1 without inserting when the
            ' brand's ID is already linked. ListaMarchiNegozio returns Nothing both for a shop
            ' with no brands and on a read error, and either way the insert is attempted. The
            ' method returns the insert count, or 0 on failure.
            Dim ris As Integer
            Dim count As Integer = 0
            Dim listaMarchi As List(Of Marchio) = Nothing
            Try
                listaMarchi = Me.ListaMarchiNegozio(CodiceNegozio)
                ' se il marchio è già associato non dovrebbe associarlo una seconda volta
                If listaMarchi IsNot Nothing Then
                    Dim marchioLetto As Marchio
                    For Each marchioLetto In listaMarchi
                        If marchioLetto.ID = nuovoMarchio.ID Then
                            Return 1
                        End If
                    Next
                End If
                Using Transaction As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                    Using oConnessione As DbConnection = SQLDatabase.getNewOpenConnection()
                        Me.cmdAssociaMarchio.Connection = oConnessione
                        Me.cmdAssociaMarchio.Parameters("@IDMarchio").Value = nuovoMarchio.ID
                        Me.cmdAssociaMarchio.Parameters("@IDNegozio").Value = CodiceNegozio
                        Me.cmdAssociaMarchio.Connection = oConnessione
                        count += Me.cmdAssociaMarchio.ExecuteNonQuery()
                    End Using
                    Transaction.Complete()
                End Using
                ris = count
            Catch ex As Exception
                ris = 0
            End Try
            Return ris
        End Function


        ''' <summary>
        ''' Torna il codice dei Marchi associate al negozio
        ''' </summary>
        Function ListaCodiciMarchiNegozio(ByVal IDNegozio As String) As List(Of String)
            ' Returns the Desvar codes linked to the shop. When there are none (HasRows is false)
            ' it returns Nothing rather than an empty list, and it returns Nothing on error too.
            Dim dr As DbDataReader = Nothing
            Dim ris As List(Of String) = Nothing
            Try

                Using oConnessione As DbConnection = SQLDatabase.getNewOpenConnection
                    Me.cmdLeggiMarchi.Parameters("@IDNegozio").Value = IDNegozio
                    Me.cmdLeggiMarchi.Connection = oConnessione
                    dr = Me.cmdLeggiMarchi.ExecuteReader()
                    If dr.HasRows Then
                        ris = New List(Of String)
                        While dr.Read()
                            ris.Add(CStr(dr("Codice")))
                        End While
                    End If
                    dr.Close()
                    dr = Nothing
                End Using
                Return ris

            Catch ex As Exception
                Return Nothing
            Finally
                If dr IsNot Nothing Then
                    If Not dr.IsClosed Then dr.Close()
                    dr = Nothing
                End If
                ' Clearing ris here does not change the value returned, because the Return
                ' statement evaluated it before Finally ran.
                ris = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Torna i Marchi associati al negozio
        ''' </summary>
        Function ListaMarchiNegozio(ByVal IDNegozio As String) As List(Of Marchio)
            ' Runs the same query as ListaCodiciMarchiNegozio but builds Marchio objects from ID,
            ' Codice and Descrizione. Here too, Nothing stands for both no brands and an error.
            Dim dr As DbDataReader = Nothing
            Dim ris As List(Of Marchio) = Nothing
            Try

                Using oConnessione As DbConnection = SQLDatabase.getNewOpenConnection
                    Me.cmdLeggiMarchi.Parameters("@IDNegozio").Value = IDNegozio
                    Me.cmdLeggiMarchi.Connection = oConnessione
                    dr = Me.cmdLeggiMarchi.ExecuteReader()
                    If dr.HasRows Then
                        ris = New List(Of Marchio)
                        While dr.Read()
                            ris.Add(New Marchio(CInt(dr("ID")), CStr(dr("Codice")), CStr(dr("Descrizione"))))
                        End While
                    End If
                    dr.Close()
                    dr = Nothing
                End Using
                Return ris

            Catch ex As Exception
                Return Nothing
            Finally
                If dr IsNot Nothing Then
                    If Not dr.IsClosed Then dr.Close()
                    dr = Nothing
                End If
                ris = Nothing
            End Try
        End Function

#End Region


#Region "Personali"
        ''' <summary>
        ''' Inizializza i Comandi 
        ''' </summary>
        Private Sub init()
            'cmdNuovoNegozio
            Me.cmdNuovo = MyCastDB.NuovoCommand("INSERT INTO Negozio (IDNegozio, IDCliente, Descrizione, Indirizzo, Citta, CAP, Provincia, Paese, UserIns, DataIns) VALUES (@IDNegozio, @IDCliente, @Descrizione, @Indirizzo, @Citta, @CAP, @Provincia, @Paese, @UserIns, @DataIns)")
            ' The parameters are added in the order of the INSERT column list, but every method
            ' assigns them by name.
            Me.cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))
            Me.cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@IDCliente", MyCastDB.tipiDati.Intero, 50))
            Me.cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@Descrizione", MyCastDB.tipiDati.Testo, 150))
            Me.cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@Indirizzo", MyCastDB.tipiDati.Testo, 150))
            Me.cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@Citta", MyCastDB.tipiDati.Testo, 50))
            Me.cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@CAP", MyCastDB.tipiDati.Testo, 20))
            Me.cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@Provincia", MyCastDB.tipiDati.Testo, 20))
            Me.cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@Paese", MyCastDB.tipiDati.Testo, 50))

            Me.cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@UserIns", MyCastDB.tipiDati.Testo, 50))
            Me.cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@DataIns", MyCastDB.tipiDati.Data, 50))
            ' cmdModificaNegozio
            Me.cmdModifica = MyCastDB.NuovoCommand("UPDATE Negozio SET IDCliente = @IDCliente, Descrizione = @Descrizione, Indirizzo = @Indirizzo, Citta = @Citta, CAP = @CAP, Provincia = @Provincia, Paese = @Paese, UserMod = @UserMod, DataMod = @DataMod WHERE  IDNegozio = @IDNegozio")
            Me.cmdModifica.Parameters.Add(MyCastDB.NuovoParametro("@IDCliente", MyCastDB.tipiDati.Intero, 50))
            Me.cmdModifica.Parameters.Add(MyCastDB.NuovoParametro("@Descrizione", MyCastDB.tipiDati.Testo, 150))
            Me.cmdModifica.Parameters.Add(MyCastDB.NuovoParametro("@Indirizzo", MyCastDB.tipiDati.Testo, 150))
            Me.cmdModifica.Parameters.Add(MyCastDB.NuovoParametro("@Citta", MyCastDB.tipiDati.Testo, 50))
            Me.cmdModifica.Parameters.Add(MyCastDB.NuovoParametro("@CAP", MyCastDB.tipiDati.Testo, 20))
            Me.cmdModifica.Parameters.Add(MyCastDB.NuovoParametro("@Provincia", MyCastDB.tipiDati.Testo, 20))
            Me.cmdModifica.Parameters.Add(MyCastDB.NuovoParametro("@Paese", MyCastDB.tipiDati.Testo, 50))
            Me.cmdModifica.Parameters.Add(MyCastDB.NuovoParametro("@UserMod", MyCastDB.tipiDati.Testo, 50))
            Me.cmdModifica.Parameters.Add(MyCastDB.NuovoParametro("@DataMod", MyCastDB.tipiDati.Data, 50))
            Me.cmdModifica.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))
            'cmdModificaOperatore
            Me.cmdModificaOperatore = MyCastDB.NuovoCommand("UPDATE Operatore SET Commesso = @Commesso, Codice = @Codice, [Password]=@Password, UserIns=@UserIns,DataIns=@DataIns WHERE  IDOperatore = @IDOperatore AND IDNegozio = @IDNegozio")
            ' The UPDATE this command runs matches on both IDOperatore and IDNegozio. An ID that
            ' exists only under a different shop therefore counts as not found, and nuovoOperatore
            ' goes on to insert it.
            Me.cmdModificaOperatore.Parameters.Add(MyCastDB.NuovoParametro("@Commesso", MyCastDB.tipiDati.Testo, 50))
            Me.cmdModificaOperatore.Parameters.Add(MyCastDB.NuovoParametro("@Codice", MyCastDB.tipiDati.Testo, 50))
            Me.cmdModificaOperatore.Parameters.Add(MyCastDB.NuovoParametro("@Password", MyCastDB.tipiDati.Testo, 50))
            Me.cmdModificaOperatore.Parameters.Add(MyCastDB.NuovoParametro("@UserIns", MyCastDB.tipiDati.Testo, 50))
            Me.cmdModificaOperatore.Parameters.Add(MyCastDB.NuovoParametro("@DataIns", MyCastDB.tipiDati.Data, 50))
            Me.cmdModificaOperatore.Parameters.Add(MyCastDB.NuovoParametro("@IDOperatore", MyCastDB.tipiDati.Intero, 50))
            Me.cmdModificaOperatore.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))
            ' commando Leggi
            Me.cmdLeggi = MyCastDB.NuovoCommand("SELECT IDNegozio, IDCliente, Descrizione, Indirizzo, Citta, CAP, Provincia, Paese FROM Negozio WHERE ( IDNegozio = @IDNegozio )")
            ' cmdLeggi and cmdLeggiNegozi select the same eight columns, which are read by name
            ' and passed to the Negozio constructor in its parameter order.
            Me.cmdLeggi.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))
            Me.cmdLeggiNegozi = MyCastDB.NuovoCommand("SELECT IDNegozio, IDCliente, Descrizione, Indirizzo, Citta, CAP, Provincia, Paese FROM Negozio")

            ' COUNT yields a single scalar, which MovimentiAssociati converts to Integer.
            Me.cmdControllaMovimenti = MyCastDB.NuovoCommand("SELECT COUNT(IDMovimento) AS Expr1 FROM Movimento WHERE IDNegozio=@IDNegozio")
            Me.cmdControllaMovimenti.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))
            Me.cmdCancella = MyCastDB.NuovoCommand("DELETE FROM Negozio WHERE IDNegozio=@IDNegozio")
            Me.cmdCancella.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))

            Me.cmdCancellaGiacenze = MyCastDB.NuovoCommand("DELETE FROM Giacenza WHERE IDNegozio=@IDNegozio")
            Me.cmdCancellaGiacenze.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))

            Me.cmdCancellaMarchi = MyCastDB.NuovoCommand("DELETE FROM MarchioNegozio WHERE IDNegozio=@IDNegozio")
            Me.cmdCancellaMarchi.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))

            Me.cmdCancellaOperatori = MyCastDB.NuovoCommand("DELETE FROM Operatore WHERE IDNegozio=@IDNegozio")
            Me.cmdCancellaOperatori.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))

            Me.cmdNuovoOperatore = MyCastDB.NuovoCommand("INSERT INTO Operatore (IDOperatore,IDNegozio,Commesso,Codice,[Password],UserIns,DataIns) VALUES (@IDOperatore,@IDNegozio,@Commesso,@Codice,@Password,@UserIns,@DataIns)")
            Me.cmdNuovoOperatore.Parameters.Add(MyCastDB.NuovoParametro("@IDOperatore", MyCastDB.tipiDati.Intero, 50))
            Me.cmdNuovoOperatore.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))
            Me.cmdNuovoOperatore.Parameters.Add(MyCastDB.NuovoParametro("@Commesso", MyCastDB.tipiDati.Testo, 50))
            Me.cmdNuovoOperatore.Parameters.Add(MyCastDB.NuovoParametro("@Codice", MyCastDB.tipiDati.Testo, 50))
            Me.cmdNuovoOperatore.Parameters.Add(MyCastDB.NuovoParametro("@Password", MyCastDB.tipiDati.Testo, 50))
            Me.cmdNuovoOperatore.Parameters.Add(MyCastDB.NuovoParametro("@UserIns", MyCastDB.tipiDati.Testo, 50))
            Me.cmdNuovoOperatore.Parameters.Add(MyCastDB.NuovoParametro("@DataIns", MyCastDB.tipiDati.Data, 50))
            Me.cmdCancellaOperatore = MyCastDB.NuovoCommand("DELETE FROM Operatore WHERE IDNegozio=@IDNegozio AND IDOperatore=@IDOperatore")
            Me.cmdCancellaOperatore.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))
            Me.cmdCancellaOperatore.Parameters.Add(MyCastDB.NuovoParametro("@IDOperatore", MyCastDB.tipiDati.Intero, 50))
            ' ISNULL makes NULL codes compare as '', so they pass the 'OLD' filter instead of
            ' being dropped, as a plain NULL comparison with 'OLD' would drop them.
            Me.cmdLeggiOperatori = MyCastDB.NuovoCommand("SELECT IDOperatore,IDNegozio,Commesso,ISNULL(Codice,'') AS Codice,[Password] FROM Operatore WHERE ( IDNegozio = @IDNegozio ) AND (ISNULL(Codice,'') <> 'OLD')")
            Me.cmdLeggiOperatori.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))
            ' commandi per gestione adesione dei marchi ai negozi
            Me.cmdAssociaMarchio = MyCastDB.NuovoCommand("INSERT INTO MarchioNegozio ([IDMarchio],[IDNegozio]) VALUES (@IDMarchio,@IDNegozio)")
            ' Each association inserts one MarchioNegozio row. The check against existing links
            ' lives in associaMarchio, not in this INSERT.
            Me.cmdAssociaMarchio.Parameters.Add(MyCastDB.NuovoParametro("@IDMarchio", MyCastDB.tipiDati.Intero, 50))
            Me.cmdAssociaMarchio.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))
            ' The inner join returns only links whose IDMarchio exists in Desvar, with that
            ' brand's code and description.
            Me.cmdLeggiMarchi = MyCastDB.NuovoCommand("SELECT Desvar.ID, Desvar.Codice, Desvar.Descrizione FROM Desvar INNER JOIN MarchioNegozio ON Desvar.ID = MarchioNegozio.IDMarchio WHERE MarchioNegozio.IDNegozio = @IDNegozio")
            Me.cmdLeggiMarchi.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))
        End Sub

#End Region

    End Class

End Namespace
