Imports System.Configuration
Imports System.Data.SqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the program's folder (this one, where the runner and ConfigurationFiles
''' are), the test database on the SQL Server stand-in, and the answers to the modal windows.
''' </summary>
Public Module Ambiente

    Public ReadOnly Cartella As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly FileGenerale As String = Path.Combine(Cartella, "ConfigurationFiles", "Generale.xml")
    Private ReadOnly GeneraleOriginale As String = File.ReadAllText(Path.Combine(Cartella, "GeneraleOriginale.xml"))
    Public ReadOnly ConnectionString As String = ConfigurationManager.ConnectionStrings("Scontistica.My.MySettings.ConnectionString").ConnectionString
    ''' <summary>A database that does not answer: nothing listens on its port.</summary>
    Public Const DatabaseSpento As String = "Data Source=127.0.0.1,14399;Initial Catalog=Scontistica;Connect Timeout=2;Enlist=false"

    ''' <summary>The texts of the message windows closed by Esegui.</summary>
    Public ReadOnly Messaggi As New List(Of String)

    ''' <summary>
    ''' Works from the program's folder, puts back Generale.xml with the given settings
    ''' ("Chiave=valore") and empties the tables, then loads the settings as the program does.
    ''' </summary>
    Public Sub Prepara(ParamArray impostazioni As String())
        Directory.SetCurrentDirectory(Cartella)
        File.WriteAllText(FileGenerale, GeneraleOriginale)
        Dim cfg As New Scontistica.fendalia.common.XMLFileConfig(FileGenerale)
        For Each i As String In impostazioni
            cfg.SetSetting(i.Split("="c)(0), i.Substring(i.IndexOf("="c) + 1))
        Next
        Sql("DELETE FROM Sconto; DELETE FROM Insieme; DELETE FROM Stagione; DELETE FROM Negozio; DELETE FROM Desvar; UPDATE Contatore SET Valore = 0")
        Scontistica.Manager.CFGManager.caricaImpostazioni()
        Messaggi.Clear()
    End Sub

    ''' <summary>Runs SQL on the test database; the values are @p0, @p1, ...; returns the first cell.</summary>
    Public Function Sql(testo As String, ParamArray valori As Object()) As Object
        Using cn As New SqlConnection(ConnectionString), cmd As New SqlCommand(testo, cn)
            cn.Open()
            For i As Integer = 0 To valori.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, valori(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Runs azione; each modal window it opens is answered: a message window is read into Messaggi
    ''' and closed, any other is handed to risposta (closed when there is none). Once an answer fails,
    ''' every modal window left is closed, and the failure is thrown when azione ends.
    ''' </summary>
    Public Sub Esegui(azione As Action, Optional risposta As Action(Of Form) = Nothing)
        Dim viste As New HashSet(Of Form)
        Dim errore As Exception = Nothing
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If f.Modal AndAlso f.Visible AndAlso (viste.Add(f) OrElse errore IsNot Nothing) Then
                                           If TypeOf f Is Scontistica.frmMsgBox Then
                                               Messaggi.Add(CType(f, Scontistica.frmMsgBox).lblMessaggio.Text)
                                               f.BeginInvoke(New Action(AddressOf f.Close))
                                           ElseIf risposta IsNot Nothing AndAlso errore Is Nothing Then
                                               f.BeginInvoke(New Action(Sub()
                                                                            Try
                                                                                risposta(f)
                                                                            Catch ex As Exception
                                                                                If errore Is Nothing Then errore = ex
                                                                            End Try
                                                                        End Sub))
                                           Else
                                               f.BeginInvoke(New Action(AddressOf f.Close))
                                           End If
                                       End If
                                   Next
                               End Sub
            t.Start()
            azione()
        End Using
        If errore IsNot Nothing Then Throw New Exception("A modal window's answer failed", errore)
    End Sub

    ''' <summary>The main window as the program starts it (a new one), loaded and shown.</summary>
    Public Function ApriMain() As Scontistica.frmMain
        Scontistica.My.MyProject.Forms.frmMain = Nothing
        Dim frm As Scontistica.frmMain = Scontistica.My.MyProject.Forms.frmMain
        Esegui(Sub()
                   frm.Show()
                   Application.DoEvents()
               End Sub)
        Return frm
    End Function

    ''' <summary>Presses a key on a control, as the keyboard does (KeyDown).</summary>
    Public Sub Tasto(controllo As Control, tasti As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(controllo, {New KeyEventArgs(tasti)})
    End Sub

    Public Sub Chiudi(frm As Form)
        frm.Close()
        frm.Dispose()
        Application.DoEvents()
    End Sub

End Module
