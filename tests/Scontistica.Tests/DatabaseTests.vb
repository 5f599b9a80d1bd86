Imports Scontistica.fendalia.common

''' <summary>The program's start in both modes, and the database rules the jobs rest on.</summary>
Public Class DatabaseTests

    Private Shared Sub DueInsiemi()
        Sql("INSERT INTO Insieme (ID, DataCreazione, ChiaveCript, Note, UserIns, DataIns) VALUES (1, '2026-01-10 10:00:00.000', '1234', 'Tot: 2', 'SCO', '2026-01-10 10:00:00.000')")
        Sql("INSERT INTO Insieme (ID, DataCreazione, ChiaveCript, Note, UserIns, DataIns) VALUES (2, '2026-01-11 10:00:00.000', '1234', 'Tot: 1', 'SCO', '2026-01-11 10:00:00.000')")
    End Sub

    <Fact>
    Public Sub J1_ServerStart_ShowsBothTabsAndTheBatches()
        Prepara("Modalita=SERVER")
        DueInsiemi()
        Dim frm As Scontistica.frmMain = ApriMain()
        Try
            Assert.True(frm.tabGestione.Enabled)
            Assert.True(frm.tabScarico.Enabled)
            Assert.Equal({1, 2}, frm.grdGriglia.GetRows().Select(Function(r) CInt(r.Cells("ID").Value)).ToArray())
        Finally
            Chiudi(frm)
        End Try
    End Sub

    <Fact>
    Public Sub J2_ClientStart_DisablesManagementAndSelectsScan()
        Prepara("Modalita=CLIENT", "IDNegozio=NEG01")
        Sql("INSERT INTO Negozio (IDNegozio, IDCliente, Descrizione) VALUES ('NEG01', 1, 'Negozio Uno')")
        Dim frm As Scontistica.frmMain = ApriMain()
        Try
            Assert.False(frm.tabGestione.Enabled)
            Assert.True(frm.tabScarico.Enabled)
            Assert.True(frm.tabScarico.Selected)
            frm.tabGestione.Selected = True
            Assert.True(frm.tabScarico.Selected)
        Finally
            Chiudi(frm)
        End Try
    End Sub

    <Fact>
    Public Sub J1_DatabaseDownAtStart_ItsConnectionIsOpenedAgain()
        Prepara()
        Try
            Assert.ThrowsAny(Of Exception)(Sub() SQLDatabase.ConnectionString = DatabaseSpento)
            ' No closed connection is kept from the failed start: the next query opens it again.
            Assert.ThrowsAny(Of Exception)(Function() SQLDatabase.getDefaultOpenConnection())
        Finally
            SQLDatabase.ConnectionString = ConnectionString
        End Try
    End Sub

    <Fact>
    Public Sub Contatore_ReturnsAndStoresTheNextValue_ZeroWhenMissing()
        Prepara()
        SQLDatabase.ConnectionString = ConnectionString
        Sql("UPDATE Contatore SET Valore = 41, Incremento = 1 WHERE IDContatore = 'Insieme'")
        Using cn = SQLDatabase.getNewOpenConnection()
            Assert.Equal(42L, ContatoreManager.getInstance.getLngContatore(cn, "Insieme"))
            Assert.Equal(0L, ContatoreManager.getInstance.getLngContatore(cn, "Manca"))
        End Using
        Assert.Equal(42, CInt(Sql("SELECT Valore FROM Contatore WHERE IDContatore = 'Insieme'")))
    End Sub

    <Fact>
    Public Sub TransactionScopeWithoutComplete_LeavesNothingBehind()
        ' The connection enlists in the scope, as SqlClient does by default. The save of
        ' frmCreaInsieme fails half way: its counters (a transaction nested in the scope's) and its
        ' batch are rolled back with the scope. Under Mono the scope's Dispose then throws (README).
        Prepara()
        SQLDatabase.ConnectionString = ConnectionString.Replace("Enlist=false", "Enlist=true")
        Try
            Using f As New Scontistica.frmCreaInsieme
                Esegui(Sub()
                           f.Show()
                           f.txtValore.Text = "10"
                           f.txtQta.Text = "tre"
                           f.btnSalva.PerformClick()
                       End Sub)
            End Using
            Assert.StartsWith("ERRORE nella creazione degli sconti.", Assert.Single(Messaggi))
            Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM Insieme")))
            Assert.Equal(0, CInt(Sql("SELECT SUM(Valore) FROM Contatore")))
        Finally
            SQLDatabase.ConnectionString = ConnectionString
        End Try
    End Sub

End Class
