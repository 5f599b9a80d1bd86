Imports ICSharpCode.SharpZipLib.Zip

''' <summary>
''' Export and import through the shops' FTP areas. Head office and shop share the test database:
''' between the two sides the tables are set as the other side would have them.
''' </summary>
Public Class SyncTests

    Private Shared ReadOnly Ftp As String = Environment.GetEnvironmentVariable("SCONTISTICA_FTP_ROOT")

    ''' <summary>The settings and the shops of one side; the FTP areas are emptied on request.</summary>
    Private Shared Sub Sito(modalita As String, Optional ftpPath As String = "ftp://127.0.0.1:2122/", Optional svuotaFtp As Boolean = True)
        Prepara("Modalita=" & modalita, "IDNegozio=NEG01", "FTPPath=" & ftpPath, "FTPPassword=scontistica")
        Sql("INSERT INTO Negozio (IDNegozio, IDCliente, Descrizione) VALUES ('NEG01', 1, 'Uno'), ('NEG02', 2, 'Due')")
        If Not svuotaFtp Then Return
        For Each f As String In Directory.GetFiles(Ftp, "*", SearchOption.AllDirectories)
            File.Delete(f)
        Next
    End Sub

    Private Shared Sub Sede()
        Sql("INSERT INTO Insieme (ID, DataCreazione, ChiaveCript, Note, UserIns, DataIns) VALUES (1, @p0, '1234', 'Tot: 2', 'SCO', @p0)", Now)
        Sql("INSERT INTO Sconto (ID, IdInsieme, Valore, Stato, DataScadenza, Barcode, UserIns, DataIns) VALUES (1, 1, 10, 0, @p0, 'UNO', 'SCO', @p1), (2, 1, 20, 0, @p0, 'DUE', 'SCO', @p1)", Now.AddDays(30), Now)
    End Sub

    Private Shared Sub Comando(frm As Scontistica.frmMain, pulsante As Button)
        Esegui(Sub() pulsante.PerformClick())
    End Sub

    Private Shared Function VociZip(file As String) As String()
        Using z As New ZipFile(file)
            Return z.Cast(Of ZipEntry).Select(Function(e) e.Name).OrderBy(Function(n) n).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub J7_J8_HeadOfficeToShopAndBack()
        ' Head office exports to every shop.
        Sito("SERVER")
        Sede()
        Dim frm = ApriMain()
        Comando(frm, frm.btnEsporta)
        Chiudi(frm)
        Assert.Equal({"Esportazione completata con successo!"}, Messaggi)
        For Each negozio In {"NEG01", "NEG02"}
            Assert.Equal({"DesVar.xml", "Insieme.xml", "Negozi.xml", "Options.xml", "Sconto.xml"}, VociZip(Path.Combine(Ftp, negozio, "IN", "DataSync.zip")))
        Next

        ' The shop imports its batches and vouchers.
        Sito("CLIENT", svuotaFtp:=False)
        frm = ApriMain()
        Comando(frm, frm.btnImporta)
        Assert.Equal({"Importazione completata con successo!"}, Messaggi)
        Assert.Equal(2, CInt(Sql("SELECT COUNT(*) FROM Sconto WHERE IdInsieme = 1 AND Stato = 0")))
        Assert.False(File.Exists(Path.Combine(Ftp, "NEG01", "IN", "DataSync.zip")))
        Assert.False(File.Exists(Path.Combine(Cartella, "WorkingDir", "IN_Negozi", "NEG01", "Options.xml")))

        ' It uses a voucher and exports what it used.
        Esegui(Sub() VoucherTests.Invio(frm, "DUE"))
        Comando(frm, frm.cmdConfermaSconto)
        Messaggi.Clear()
        Comando(frm, frm.btnEsporta)
        Chiudi(frm)
        Assert.Equal({"Esportazione completata con successo!"}, Messaggi)
        Assert.Equal({"Options.xml", "Sconto.xml"}, VociZip(Path.Combine(Ftp, "NEG01", "OUT", "DataSync.zip")))

        ' The head office imports the use.
        Sito("SERVER", svuotaFtp:=False)
        Sede()
        frm = ApriMain()
        Comando(frm, frm.btnImporta)
        Chiudi(frm)
        Assert.Equal({"Importazione completata con successo!"}, Messaggi)
        Assert.Equal("NEG01", Sql("SELECT IDNegozioUtilizzo FROM Sconto WHERE ID = 2 AND Stato = 1 AND DataUtilizzo IS NOT NULL"))
        Assert.Equal(0, CInt(Sql("SELECT Stato FROM Sconto WHERE ID = 1")))
        Assert.False(File.Exists(Path.Combine(Ftp, "NEG01", "OUT", "DataSync.zip")))
    End Sub

    <Fact>
    Public Sub J8_ShopImport_MarksUsedAVoucherItAlreadyHas()
        ' NEG02 used voucher 2; the head office sends it with the new voucher 1 before it.
        Sito("SERVER")
        Sede()
        Sql("UPDATE Sconto SET Stato = 1, IDNegozioUtilizzo = 'NEG02', DataUtilizzo = @p0, DataMod = @p0 WHERE ID = 2", Now)
        Dim frm = ApriMain()
        Comando(frm, frm.btnEsporta)
        Chiudi(frm)

        ' NEG01 has voucher 2 from an earlier import, still unused.
        Sito("CLIENT", svuotaFtp:=False)
        Sql("INSERT INTO Insieme (ID, UserIns, DataIns) VALUES (1, 'SCO', @p0)", Now)
        Sql("INSERT INTO Sconto (ID, IdInsieme, Valore, Stato, DataScadenza, Barcode, UserIns, DataIns) VALUES (2, 1, 20, 0, @p0, 'DUE', 'SCO', @p1)", Now.AddDays(30), Now)
        frm = ApriMain()
        Comando(frm, frm.btnImporta)
        Chiudi(frm)
        Assert.Equal({"Importazione completata con successo!"}, Messaggi)
        Assert.Equal(0, CInt(Sql("SELECT Stato FROM Sconto WHERE ID = 1")))
        Assert.Equal("NEG02", Sql("SELECT IDNegozioUtilizzo FROM Sconto WHERE ID = 2 AND Stato = 1"))
    End Sub

    <Fact>
    Public Sub J8_NothingOnFtp_AndFtpDown()
        Sito("CLIENT")
        Dim frm = ApriMain()
        Comando(frm, frm.btnImporta)
        Chiudi(frm)
        Assert.Equal({"Nessun dato di importazione presente!"}, Messaggi)

        ' The timer takes the same path with its messages logged instead of shown.
        Dim log As String = Path.Combine(Cartella, "Logs", "SystemLog.txt")
        Dim righe = Function() If(File.Exists(log), File.ReadAllText(log).Split({"Nessun dato di importazione presente!"}, StringSplitOptions.None).Length, 1)
        Dim prima As Integer = righe()
        frm = ApriMain()
        Esegui(Sub() GetType(Scontistica.frmMain).GetMethod("ComandoImporta", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {False}))
        Chiudi(frm)
        Assert.Single(Messaggi)
        Assert.Equal(prima + 1, righe())

        Sito("CLIENT", "ftp://127.0.0.1:2199/")
        frm = ApriMain()
        Comando(frm, frm.btnImporta)
        Chiudi(frm)
        Assert.Equal({"Impossibile effettuare il Download dei files da FTP!"}, Messaggi)
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM Insieme")))
    End Sub

End Class
