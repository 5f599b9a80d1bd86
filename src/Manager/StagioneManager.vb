' Persists per-store seasons in the Stagione table and holds a small read-only brand record. A
' Stagione instance normalises its dates and two-digit year, builds its delete, count, insert and
' update commands once in Init, and reuses them on each Elimina or Salva call with fresh parameter
' values. Salva counts the rows for the same year, season type and store, then updates or inserts
' inside a TransactionScope on a new open connection. The shared StagioneCorrente finds the latest
' season that began by a given date and needs no instance.
Imports System.Transactions

Namespace Manager
''' <summary>
''' Value holder whose three fields are set only by the constructors and exposed through read-only
''' properties.
''' </summary>
Public Class Marchio
    Private mID As Integer
    Public ReadOnly Property ID() As Integer
        Get
            Return mID
        End Get
    End Property
    Private mCodice As String
    Public ReadOnly Property Codice() As String
        Get
            Return mCodice
        End Get
    End Property
    Private mDescrizione As String
    Public ReadOnly Property Descrizione() As String
        Get
            Return mDescrizione
        End Get
    End Property
    Public Sub New(ByVal ID As Integer, ByVal Codice As String, ByVal Descrizione As String)
        mID = ID
        mCodice = Codice
        mDescrizione = Descrizione
    End Sub

    Public Sub New(ByVal Codice As String, ByVal Descrizione As String)
        mID = ID
        mCodice = Codice
        mDescrizione = Descrizione
    End Sub
End Class


''' <summary>
''' In the database a season is keyed by store code, two-digit Anno and the season type name, so
''' these three values pick the row that Elimina and Salva act on.
''' </summary>
Public Class Stagione
    ''' <summary>
    ''' Created once per instance in Init and reused; every call overwrites the parameter values and
    ''' the connection before executing, so calls on one instance share these command objects.
    ''' </summary>
    Private comElimina As System.Data.Common.DbCommand
    Private comCerca As System.Data.Common.DbCommand
    Private comInserisci As System.Data.Common.DbCommand
    Private comAggiorna As System.Data.Common.DbCommand
    ''' <summary>
    ''' Key passed to the log for each error raised by the instance methods.
    ''' </summary>
    Private strChiave_log As String = "Stagione"
    ''' <summary>
    ''' Its enum name ("AI" or "PE") is written to the Stagione column, and its first letter forms
    ''' the suffix of AnnoStagione.
    ''' </summary>
    Public mTipoStagione As TipoStagione

    Private mDataInizio As Date

    Public Property DataInizio() As Date
        Get
            Return mDataInizio
        End Get
        Set(ByVal value As Date)
            ' The time is dropped by formatting to the date and appending midnight, so a value at
            ' 14:30 is kept as 00:00:00 of the same day and the range covers the whole first day.
            mDataInizio = CDate(Format(value, "yyyy-MM-dd") & " 00:00:00")
        End Set
    End Property
    Private mDataFine As Nullable(Of Date)
    Public Property DataFine() As Nullable(Of Date)
        Get
            Return mDataFine
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Ending at 23:59:59 makes the end day inclusive; Nothing is kept as is and means an
            ' open-ended season, which Salva writes as DBNull.
            If value.HasValue Then
                mDataFine = CDate(Format(CDate(value), "yyyy-MM-dd") & " 23:59:59")
            Else
                mDataFine = value
            End If
        End Set
    End Property


    Public Sub New(ByVal appTipoStagione As TipoStagione, ByVal appDataInizio As Date, ByVal appdataFine As Nullable(Of Date), ByVal appAnno As String)
        mTipoStagione = appTipoStagione
        ' Properties rather than fields are set so that date truncation and year validation apply;
        ' the Anno setter can throw here, before Init has built the commands.
        DataInizio = appDataInizio
        DataFine = appdataFine
        Anno = appAnno
        Init()
    End Sub

    Public Sub New()
        mTipoStagione = TipoStagione.AI
        DataInizio = Now
        DataFine = Now
        ' The field is set directly because the Anno setter rejects an empty string; while mAnno
        ' is empty, AnnoStagione throws until a year is assigned.
        mAnno = ""
        Init()
    End Sub

    Private Sub Init()

        Dim strUpdate As String = "UPDATE Stagione SET DataInizio=@DataInizio, " & _
                                    " DataFine=@DataFine, Nota1=@Nota1, " & _
                                    " Nota2=@Nota2, Nota3=@Nota3, " & _
                                    " DataMod=@DataMod, UserMod=@UserMod" & _
                                    " WHERE IDNegozio=@IDNegozio AND Anno=@Anno" & _
                                    " AND Stagione=@Stagione "

        Dim strElimina As String = " DELETE FROM Stagione" & _
                                        " WHERE (Anno = @Anno) AND" & _
                                        " (Stagione = @Stagione) AND" & _
                                        " (IDNegozio = @Negozio) "

        ' Size limits used throughout: year and season 5 characters, store code 10.
        comElimina = MyCastDB.NuovoCommand(strElimina)
        comElimina.Parameters.Add(MyCastDB.NuovoParametro("@Anno", MyCastDB.tipiDati.Testo, 5))
        comElimina.Parameters.Add(MyCastDB.NuovoParametro("@Stagione", MyCastDB.tipiDati.Testo, 5))
        comElimina.Parameters.Add(MyCastDB.NuovoParametro("@Negozio", MyCastDB.tipiDati.Testo, 10))

        Dim strCerca As String = "SELECT count(*) as NumStagioni" & _
                                        " FROM Stagione" & _
                                        " WHERE (Anno = @Anno) AND" & _
                                        " (Stagione = @Stagione) AND" & _
                                        " (IDNegozio = @Negozio) "
        comCerca = MyCastDB.NuovoCommand(strCerca)
        comCerca.Parameters.Add(MyCastDB.NuovoParametro("@Anno", MyCastDB.tipiDati.Testo, 5))
        comCerca.Parameters.Add(MyCastDB.NuovoParametro("@Stagione", MyCastDB.tipiDati.Testo, 5))
        comCerca.Parameters.Add(MyCastDB.NuovoParametro("@Negozio", MyCastDB.tipiDati.Testo, 10))

        Dim strInsert As String = "INSERT INTO Stagione" & _
                                       " (IDStagione, IDNegozio, DataInizio, DataFine, Anno, Stagione, Nota1, Nota2, Nota3, DataIns, UserIns) " & _
                                       " VALUES (@IDStagione, @IDNegozio, @DataInizio, @DataFine, @Anno, @Stagione, @Nota1, @Nota2, @Nota3, @DataIns, @UserIns) "
        comInserisci = MyCastDB.NuovoCommand(strInsert)
        comInserisci.Parameters.Add(MyCastDB.NuovoParametro("@IDStagione", MyCastDB.tipiDati.Intero, 50))
        comInserisci.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))
        comInserisci.Parameters.Add(MyCastDB.NuovoParametro("@DataInizio", MyCastDB.tipiDati.Data, 50))
        comInserisci.Parameters.Add(MyCastDB.NuovoParametro("@DataFine", MyCastDB.tipiDati.Data, 50))
        comInserisci.Parameters.Add(MyCastDB.NuovoParametro("@Anno", MyCastDB.tipiDati.Testo, 5))
        comInserisci.Parameters.Add(MyCastDB.NuovoParametro("@Stagione", MyCastDB.tipiDati.Testo, 5))
        comInserisci.Parameters.Add(MyCastDB.NuovoParametro("@Nota1", MyCastDB.tipiDati.Testo, 255))
        comInserisci.Parameters.Add(MyCastDB.NuovoParametro("@Nota2", MyCastDB.tipiDati.Testo, 255))
        comInserisci.Parameters.Add(MyCastDB.NuovoParametro("@Nota3", MyCastDB.tipiDati.Testo, 255))
        comInserisci.Parameters.Add(MyCastDB.NuovoParametro("@DataIns", MyCastDB.tipiDati.Data, 50))
        comInserisci.Parameters.Add(MyCastDB.NuovoParametro("@UserIns", MyCastDB.tipiDati.Testo, 50))

        comAggiorna = MyCastDB.NuovoCommand(strUpdate)
        comAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@DataInizio", MyCastDB.tipiDati.Data, 50))
        comAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@DataFine", MyCastDB.tipiDati.Data, 50))

        comAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@Nota1", MyCastDB.tipiDati.Testo, 255))
        comAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@Nota2", MyCastDB.tipiDati.Testo, 255))
        comAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@Nota3", MyCastDB.tipiDati.Testo, 255))
        comAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@DataMod", MyCastDB.tipiDati.Data, 50))
        comAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@UserMod", MyCastDB.tipiDati.Testo, 50))
        comAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))
        comAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@Anno", MyCastDB.tipiDati.Testo, 5))
        comAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@Stagione", MyCastDB.tipiDati.Testo, 5))
    End Sub
    Private mAnno As String
    Public Property Anno() As String
        Get
            ' Pads the stored digits to two, so "5" reads as "05"; an empty field reads as empty
            ' instead of going through CInt, which would fail on it.
            If mAnno <> "" Then
                Anno = Format(CInt(mAnno), "00")
            Else
                Anno = ""
            End If

        End Get
        Set(ByVal value As String)
            ' Accepts numeric strings of at most two characters. Anything else clears the stored
            ' year before throwing, so a failed assignment leaves the year unset rather than
            ' keeping the previous one. And evaluates both operands, so value must not be Nothing.
            If IsNumeric(value) And value.Length <= 2 Then
                mAnno = value
            Else
                mAnno = ""
                Throw New Exception("Valore dell'anno non corretto")
            End If

        End Set
    End Property
    Public ReadOnly Property AnnoStagione() As String
        Get
            If mAnno = "" Then
                Throw New Exception("Anno non impostato")
            Else
                ' Example: year "5" with type PE gives "05" followed by "P", that is "05P".
                AnnoStagione = Anno & [Enum].GetName(GetType(TipoStagione), mTipoStagione).Substring(0, 1)
            End If
        End Get
    End Property

    Public Sub Elimina(ByVal appNegozio As NegoziManager.Negozio)
        ' Uses the same key values as the count in Salva, so it removes the row that Salva would
        ' update.
        comElimina.Parameters("@Anno").Value = Anno
        comElimina.Parameters("@Stagione").Value = [Enum].GetName(GetType(TipoStagione), mTipoStagione)
        comElimina.Parameters("@Negozio").Value = appNegozio.CodiceNegozio

        ' Required joins an ambient transaction if one exists; leaving the Using without reaching
        ' Complete, as on an exception, rolls the delete back.
        Using objtc2 As New TransactionScope(TransactionScopeOption.Required, fendalia.common.SQLDatabase.objTO)
            Try
                Using ObjConnection As System.Data.Common.DbConnection = fendalia.common.SQLDatabase.getNewOpenConnection()
                    comElimina.Connection = ObjConnection
                    comElimina.ExecuteNonQuery()
                End Using
                objtc2.Complete()

            Catch ex As Exception
                ' The error is logged and rethrown wrapped, so callers still see the failure.
                Call fendalia.common.MyLog.SystemError(strChiave_log, "Errore nell'eliminazione della stagione", ex)
                Throw New Exception("Errore nell'eliminazione della stagione", ex)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Runs only when there is no end date, or when the start is not later than the end; otherwise
    ''' nothing is read or written and an exception is raised.
    ''' </summary>
    Public Sub Salva(ByVal appNegozio As NegoziManager.Negozio)

        'controllo sulle date
        If DataFine Is Nothing OrElse DataInizio <= DataFine Then
            comCerca.Parameters("@Anno").Value = Anno
            comCerca.Parameters("@Stagione").Value = [Enum].GetName(GetType(TipoStagione), mTipoStagione)
            comCerca.Parameters("@Negozio").Value = appNegozio.CodiceNegozio

            Using objtc2 As New TransactionScope(TransactionScopeOption.Required, fendalia.common.SQLDatabase.objTO)
                Try
                    Dim numeroStagioni As Integer
                    Using objConnection As System.Data.Common.DbConnection = fendalia.common.SQLDatabase.getNewOpenConnection()
                        comCerca.Connection = objConnection
                        ' The count comes back as an object and is converted to Integer on
                        ' assignment.
                        numeroStagioni = comCerca.ExecuteScalar()
                        ' Exactly one matching row leads to an update of its dates, notes and
                        ' audit fields; any other count leads to an insert of a new row.
                        If numeroStagioni = 1 Then
                            'aggiornamento 
                            comAggiorna.Parameters("@DataInizio").Value = DataInizio
                            If DataFine Is Nothing Then
                                comAggiorna.Parameters("@DataFine").Value = DBNull.Value
                            Else
                                comAggiorna.Parameters("@DataFine").Value = DataFine
                            End If
                            comAggiorna.Parameters("@DataMod").Value = Now
                            comAggiorna.Parameters("@UserMod").Value = fendalia.common.CurrentUser.GetInstance().Nome
                            comAggiorna.Parameters("@IDNegozio").Value = appNegozio.CodiceNegozio
                            comAggiorna.Parameters("@Anno").Value = Anno
                            comAggiorna.Parameters("@Stagione").Value = [Enum].GetName(GetType(TipoStagione), mTipoStagione)
                            ' Notes are always written as empty strings, on update as well as on
                            ' insert.
                            comAggiorna.Parameters("@Nota1").Value = ""
                            comAggiorna.Parameters("@Nota2").Value = ""
                            comAggiorna.Parameters("@Nota3").Value = ""
                            comAggiorna.Connection = objConnection
                            comAggiorna.ExecuteNonQuery()
                        Else
                            'inserimento
                            comInserisci.Parameters("@IDStagione").Value = getIdStagione()
                            comInserisci.Parameters("@IDNegozio").Value = appNegozio.CodiceNegozio
                            comInserisci.Parameters("@DataInizio").Value = DataInizio
                            If DataFine Is Nothing Then
                                comInserisci.Parameters("@DataFine").Value = DBNull.Value
                            Else
                                comInserisci.Parameters("@DataFine").Value = DataFine
                            End If
                            comInserisci.Parameters("@Anno").Value = Anno
                            comInserisci.Parameters("@Stagione").Value = [Enum].GetName(GetType(TipoStagione), mTipoStagione)
                            comInserisci.Parameters("@Nota1").Value = ""
                            comInserisci.Parameters("@Nota2").Value = ""
                            comInserisci.Parameters("@Nota3").Value = ""
                            comInserisci.Parameters("@DataIns").Value = Now
                            comInserisci.Parameters("@UserIns").Value = fendalia.common.CurrentUser.GetInstance().Nome
                            comInserisci.Connection = objConnection
                            comInserisci.ExecuteNonQuery()

                        End If
                    End Using
                    ' Complete is reached only when the count and the write both succeed, so they
                    ' commit together.
                    objtc2.Complete()

                Catch ex As Exception
                    Call fendalia.common.MyLog.SystemError(strChiave_log, "Errore nell'aggiornamento della stagione", ex)
                    Throw New Exception("Errore nell'aggiornamento della stagione", ex)
                End Try
            End Using
        Else
            ' Raised outside the Try block, so this case is not logged.
            Throw New Exception("Errore nell'aggiornamento della stagione, intervallo date errato")
        End If


    End Sub

    ''' <summary>
    ''' Returns the next value of the counter named "Stagione", used as IDStagione on insert. It is
    ''' read through the default open connection rather than the one Salva opened; failures are
    ''' logged and rethrown wrapped.
    ''' </summary>
    Private Function getIdStagione() As Long

        Try
            Return Scontistica.fendalia.common.ContatoreManager.getInstance().getLngContatore(fendalia.common.SQLDatabase.getDefaultOpenConnection(), "Stagione")
        Catch ex As Exception
            Call fendalia.common.MyLog.SystemError(strChiave_log, "Errore nella creazione chiave Barcode", ex)
            Throw New Exception("Errore nella creazione chiave Barcode", ex)
        End Try
    End Function
    ''' <summary>
    ''' AI is 0 and PE is 1; the names are the codes stored in the Stagione column.
    ''' </summary>
    Enum TipoStagione
        AI = 0
        PE = 1
    End Enum
    ''' <summary>
    ''' Returns the code of the store's season with the latest DataInizio not after Data, built in
    ''' SQL as the type name followed by the year, so "PE" and "05" give "PE05". Being shared, it
    ''' builds its own command on every call.
    ''' </summary>
    Public Shared Function StagioneCorrente(ByVal appNegozio As NegoziManager.Negozio, ByVal Data As Date) As String
        Dim CodiceStagione As String = Nothing
        Dim comCerca As System.Data.Common.DbCommand
        comCerca = MyCastDB.NuovoCommand("SELECT TOP(1) Stagione + Anno AS Stagione FROM Stagione WHERE (DataInizio <= @Data) AND (IDNegozio = @Negozio) ORDER BY DataInizio DESC")
        comCerca.Parameters.Add(MyCastDB.NuovoParametro("@Data", MyCastDB.tipiDati.Data, 50))
        comCerca.Parameters.Add(MyCastDB.NuovoParametro("@Negozio", MyCastDB.tipiDati.Testo, 10))
        Try

            Using objConnection As System.Data.Common.DbConnection = fendalia.common.SQLDatabase.getNewOpenConnection()
                comCerca.Connection = objConnection
                comCerca.Parameters("@Data").Value = Data
                comCerca.Parameters("@Negozio").Value = appNegozio.CodiceNegozio
                ' With no matching row ExecuteScalar returns Nothing, and so does the function.
                CodiceStagione = comCerca.ExecuteScalar()
            End Using
            Return CodiceStagione
        Catch ex As Exception
            Call fendalia.common.MyLog.SystemError("Stagione", "Errore nel recupero della stagione alla data", ex)
            Return Nothing
        End Try


    End Function
End Class

End Namespace
