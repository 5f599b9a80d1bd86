Imports System.Data.Common
Imports System.Security.Cryptography
Namespace fendalia.common
''' <summary>
''' The shared myInstance holds the single current user. Each GetInstance overload that takes
''' arguments builds a new user and replaces it. initCmd prepares the SQL commands once per
''' instance, and Nuovo, Cancella, Modifica and Accedi bind them to a fresh connection on every
''' call.
''' </summary>
Public Class CurrentUser
    Enum TipoUtente
        operatore
        amministratore
    End Enum

    ''' <summary>
    ''' Stays Nothing until one of the GetInstance overloads with arguments has run, so the
    ''' parameterless GetInstance returns Nothing before that.
    ''' </summary>
    Private Shared myInstance As CurrentUser
    Private da As DbDataAdapter
    Private cmdNuovo As DbCommand
    Private cmdCancella As DbCommand
    Private cmdAggiorna As DbCommand
    Private cmdAutentifica As DbCommand
    Private cmdInfoUtente As DbCommand

    Private mNome As String
    Private mDescrizione As String
    Private mAutorizzato As Boolean
    Private mTipo As TipoUtente
    ''' <summary>
    ''' Nothing means the user has no associated shop; Nuovo and Modifica write it as DBNull, and
    ''' Accedi maps DBNull back to Nothing.
    ''' </summary>
    Private mIDNegozio As String = Nothing

    Public ReadOnly Property Nome() As String
        Get
            Return mNome
        End Get
    End Property
    Public ReadOnly Property Descrizione() As String
        Get
            Return mDescrizione
        End Get
    End Property
    Public ReadOnly Property Autorizzato() As Boolean
        Get
            Return mAutorizzato
        End Get
    End Property
    Public ReadOnly Property Tipo() As TipoUtente
        Get
            Return mTipo
        End Get
    End Property
    Public ReadOnly Property NegozioAssociato As String
        Get
            Return mIDNegozio
        End Get
    End Property

    ''' <summary>
    ''' Returns the last user created without touching the database, so every caller shares the same
    ''' state until another login replaces it.
    ''' </summary>
    Public Shared Function GetInstance() As CurrentUser
        Return myInstance
    End Function
    ''' <summary>
    ''' Passing False yields an unauthorized user with empty name and description, whose Tipo is
    ''' left at the enum default, operatore.
    ''' </summary>
    Public Shared Function GetInstance(ByVal DefaultUser As Boolean) As CurrentUser
        myInstance = New CurrentUser(DefaultUser)
        Return myInstance
    End Function
    ''' <summary>
    ''' Authentication runs inside the constructor, so the caller must check Autorizzato on the
    ''' returned instance; a failed login still replaces the shared instance.
    ''' </summary>
    Public Shared Function GetInstance(ByVal Nome As String, ByVal Password As String) As CurrentUser
        myInstance = New CurrentUser(Nome, Password)
        Return myInstance
    End Function
    Private Sub New(Optional ByVal DefaultUser As Boolean = False)
        'Costruttore privato: può accedere solo il metodo statico.
        initCmd()

        If DefaultUser Then
            mNome = "Default"
            mDescrizione = "Utente di default."
            mAutorizzato = True
            mTipo = TipoUtente.amministratore
            mIDNegozio = Nothing
        Else
            mNome = ""
            mDescrizione = ""
            mAutorizzato = False
            mIDNegozio = Nothing
        End If
    End Sub

    Private Sub New(ByVal Nome As String, ByVal Password As String)
        'Costruttore privato: può accedere solo il metodo statico.
        initCmd()
        ' The support user's password is the PasswordAssistenza setting of the program's
        ' configuration file; without it there is no support user.
        Dim PasswordAssistenza As String = System.Configuration.ConfigurationManager.AppSettings("PasswordAssistenza")
        ' Only the name is compared case-insensitively; the password must match exactly. Because
        ' And does not short-circuit, a Nothing Nome throws here whatever the setting holds. A
        ' database user who happens to be called assistenza but does not give the support password
        ' still reaches Accedi below.
        If Nome.ToLower = "assistenza" And Not String.IsNullOrEmpty(PasswordAssistenza) And Password = PasswordAssistenza Then
            mNome = "Assistenza"
            mDescrizione = "Utente Assistenza."
            mAutorizzato = True
            mTipo = TipoUtente.amministratore
            mIDNegozio = Nothing
        Else
            mNome = ""
            mDescrizione = ""
            mTipo = TipoUtente.operatore
            mAutorizzato = False
            mIDNegozio = Nothing
            ' Accedi sets mAutorizzato and, on success, overwrites the name, description, type and
            ' shop with the stored values.
            Accedi(Nome, Password)
        End If
    End Sub

    ''' <summary>
    ''' The commands are built without a connection; each public method assigns a newly opened one
    ''' just before executing, so they can be reused across calls on this instance.
    ''' </summary>
    Private Sub initCmd()
        'Inserimento
        cmdNuovo = MyCastDB.NuovoCommand("INSERT INTO Utente (Nome, [Password], Descrizione, [Tipo], [IDNegozio], UserIns, DataIns) VALUES (@Nome, @Password, @Descrizione, @Tipo, @IDNegozio, @UserIns, @DataIns)")
        cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@Nome", MyCastDB.tipiDati.Testo, 50))
        ' The stored password is the Base64 hash from Encrypt, always 28 characters for a 20-byte
        ' SHA-1 digest, so 50 is enough whatever the typed password's length.
        cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@Password", MyCastDB.tipiDati.Testo, 50))
        cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@Descrizione", MyCastDB.tipiDati.Testo, 255))
        ' The type is stored as the enum member's name, as text, not as its number, and Accedi
        ' parses that text back.
        cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@Tipo", MyCastDB.tipiDati.Testo, 50))
        cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))
        cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@UserIns", MyCastDB.tipiDati.Testo, 50))
        cmdNuovo.Parameters.Add(MyCastDB.NuovoParametro("@DataIns", MyCastDB.tipiDati.Data, 50))
        'Cancellazione
        cmdCancella = MyCastDB.NuovoCommand("DELETE FROM Utente WHERE ( Nome = @Nome )")
        cmdCancella.Parameters.Add(MyCastDB.NuovoParametro("@Nome", MyCastDB.tipiDati.Testo, 50))
        'Aggiornamento
        cmdAggiorna = MyCastDB.NuovoCommand("UPDATE Utente SET Nome = @Nome, Descrizione = @Descrizione, [Password] = @Password, [Tipo] = @Tipo, [IDNegozio] = @IDNegozio, UserMod = @UserMod, DataMod = @DataMod WHERE ( Nome = @NomeOriginale )")
        cmdAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@Nome", MyCastDB.tipiDati.Testo, 50))
        cmdAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@Descrizione", MyCastDB.tipiDati.Testo, 255))
        cmdAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@Password", MyCastDB.tipiDati.Testo, 50))
        cmdAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@Tipo", MyCastDB.tipiDati.Testo, 50))
        cmdAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@IDNegozio", MyCastDB.tipiDati.Testo, 10))
        cmdAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@UserMod", MyCastDB.tipiDati.Testo, 50))
        cmdAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@DataMod", MyCastDB.tipiDati.Data, 50))
        cmdAggiorna.Parameters.Add(MyCastDB.NuovoParametro("@NomeOriginale", MyCastDB.tipiDati.Testo, 50))
        'Autentificazione
        cmdAutentifica = MyCastDB.NuovoCommand("SELECT Nome FROM Utente WHERE ( Nome = @Nome ) AND ([Password] = @Password)")
        cmdAutentifica.Parameters.Add(MyCastDB.NuovoParametro("@Nome", MyCastDB.tipiDati.Testo, 50))
        cmdAutentifica.Parameters.Add(MyCastDB.NuovoParametro("@Password", MyCastDB.tipiDati.Testo, 50))
        'Selezione informazioni di un Utente
        cmdInfoUtente = MyCastDB.NuovoCommand("SELECT Nome, Descrizione, [Tipo], [IDNegozio] FROM Utente WHERE (Nome = @Nome)")
        cmdInfoUtente.Parameters.Add(MyCastDB.NuovoParametro("@Nome", MyCastDB.tipiDati.Testo, 50))
    End Sub

    Public Sub Nuovo(ByVal Nome As String, ByVal Password As String, ByVal Descrizione As String, ByVal Tipo As TipoUtente, Optional ByVal IDNegozio As String = Nothing)
        ' The plain password never reaches the database; only its hash is stored, and Accedi
        ' compares hashes.
        Dim PasswordCifrata As String = Encrypt(Password)
        Using cn As DbConnection = SQLDatabase.getNewOpenConnection()
            cmdNuovo.Connection = cn
            cmdNuovo.Parameters("@Nome").Value = Nome
            cmdNuovo.Parameters("@Password").Value = PasswordCifrata
            cmdNuovo.Parameters("@Descrizione").Value = Descrizione
            cmdNuovo.Parameters("@Tipo").Value = Tipo.ToString
            If IDNegozio Is Nothing Then
                cmdNuovo.Parameters("@IDNegozio").Value = DBNull.Value
            Else
                cmdNuovo.Parameters("@IDNegozio").Value = IDNegozio
            End If
            ' Records the current instance's user as the author, which is the empty string if this
            ' instance never logged in successfully.
            cmdNuovo.Parameters("@UserIns").Value = mNome
            cmdNuovo.Parameters("@DataIns").Value = Now
            cmdNuovo.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Rows are matched by Nome alone, so the name acts as the user's key; deleting a name that
    ''' does not exist simply affects no rows.
    ''' </summary>
    Public Sub Cancella(ByVal Nome As String)
        Using cn As DbConnection = SQLDatabase.getNewOpenConnection()
            cmdCancella.Connection = cn
            cmdCancella.Parameters("@Nome").Value = Nome
            cmdCancella.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' NomeOriginale locates the row and NuovoNome may rename it. The password is always
    ''' overwritten with the hash of NuovaPassword, so callers must pass the current password even
    ''' when only other fields change.
    ''' </summary>
    Public Sub Modifica(ByVal NomeOriginale As String, ByVal NuovoNome As String, ByVal NuovaPassword As String, ByVal NuovaDescrizione As String, ByVal NuovoTipo As TipoUtente, Optional ByVal IDNegozio As String = Nothing)
        Dim PasswordCifrata As String = Encrypt(NuovaPassword)
        Using cn As DbConnection = SQLDatabase.getNewOpenConnection()
            cmdAggiorna.Connection = cn
            cmdAggiorna.Parameters("@Nome").Value = NuovoNome
            cmdAggiorna.Parameters("@Descrizione").Value = NuovaDescrizione
            cmdAggiorna.Parameters("@Password").Value = PasswordCifrata
            cmdAggiorna.Parameters("@Tipo").Value = NuovoTipo.ToString
            If IDNegozio Is Nothing Then
                cmdAggiorna.Parameters("@IDNegozio").Value = DBNull.Value
            Else
                cmdAggiorna.Parameters("@IDNegozio").Value = IDNegozio
            End If
            ' Like Nuovo, stamps the change with this instance's name and the local current time.
            cmdAggiorna.Parameters("@UserMod").Value = mNome
            cmdAggiorna.Parameters("@DataMod").Value = Now
            cmdAggiorna.Parameters("@NomeOriginale").Value = NomeOriginale
            cmdAggiorna.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Accedi(ByVal Nome As String, ByVal Password As String)
        ' The typed password is hashed the same way as in Nuovo and Modifica, so a match means
        ' equal hashes, never equal plain text.
        Dim PasswordCifrata As String = Encrypt(Password)
        Using cn As DbConnection = SQLDatabase.getNewOpenConnection()
            cmdAutentifica.Connection = cn
            cmdAutentifica.Parameters("@Nome").Value = Nome
            cmdAutentifica.Parameters("@Password").Value = PasswordCifrata
            'L'accesso avviene esclusivamente con le corrette password e username
            Dim Result As Object = cmdAutentifica.ExecuteScalar
            ' ExecuteScalar gives Nothing when no row matches name and password, which is the
            ' normal failed-login case.
            If Result Is Nothing OrElse Result Is Convert.DBNull Then
                mAutorizzato = False
            Else
                mAutorizzato = True
                'Leggo e imposto le proprietà dell'utente autorizzato
                cmdInfoUtente.Connection = cn
                cmdInfoUtente.Parameters("@Nome").Value = Nome
                Dim rk As DbDataReader
                rk = cmdInfoUtente.ExecuteReader
                ' The return value of Read is not checked, because the authentication query has
                ' just found a row with this name.
                rk.Read()
                ' Takes the name as stored in the table rather than as typed.
                mNome = rk("Nome")
                mDescrizione = rk("Descrizione")
                ' Enum.Parse is case-sensitive by default, so the text is lowercased first: a
                ' stored Amministratore becomes amministratore and parses. Text matching no member
                ' throws ArgumentException.
                mTipo = [Enum].Parse(GetType(TipoUtente), rk("Tipo").ToString.ToLower)
                If rk("IDNegozio") Is DBNull.Value Then
                    mIDNegozio = Nothing
                Else
                    mIDNegozio = rk("IDNegozio").ToString
                End If
                rk.Close()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Hashes the UTF-16 bytes of the text with SHA-1 and returns the 20-byte digest as Base64. The
    ''' same input always gives the same output, which is what lets Accedi find the row by hash.
    ''' </summary>
    Private Function Encrypt(ByVal strText As String) As String
        Dim strEncrypted As String
        Dim hash As SHA1Managed
        Dim encoding As System.Text.UnicodeEncoding
        Dim bytHash() As Byte
        Dim byt() As Byte

        hash = New SHA1Managed
        encoding = New System.Text.UnicodeEncoding
        byt = encoding.GetBytes(strText)
        bytHash = hash.ComputeHash(byt)
        strEncrypted = Convert.ToBase64String(bytHash)
        Return strEncrypted
    End Function

End Class
End Namespace
