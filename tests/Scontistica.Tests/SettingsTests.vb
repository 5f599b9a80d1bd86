''' <summary>The settings window (Ctrl+Shift+Alt+I) and the update check at the start.</summary>
Public Class SettingsTests

    Private Shared Sub Impostazioni(frm As Scontistica.frmMain, risposta As Action(Of Scontistica.frmImpostazioniServer))
        Esegui(Sub() Tasto(frm, Keys.I Or Keys.Control Or Keys.Shift Or Keys.Alt),
               Sub(f)
                   Application.DoEvents()
                   risposta(CType(f, Scontistica.frmImpostazioniServer))
                   If f.Visible Then f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub J10_ShowsAndSavesTheSettings()
        ' The exe config is saved first and restored in Finally, because saving the settings
        ' rewrites its connection string.
        Prepara("IDNegozio=NEG01", "PercentualeSconto=30")
        Dim config As String = Path.Combine(Cartella, "Scontistica.exe.config")
        Dim configOriginale As String = File.ReadAllText(config)
        Dim frm = ApriMain()
        Try
            Dim mostrati As String() = Nothing
            Impostazioni(frm, Sub(f)
                                  ' These values are captured before any edit, to check what the
                                  ' window loads from storage.
                                  mostrati = {f.txtCnnPrincipale.Text, CStr(f.cmbModalita.SelectedValue), f.txtIDNegozio.Text, f.txtFTPPath.Text, f.txtPercentualeSconto.Text, f.txtGiorniSyncCS.Text}
                                  f.txtCnnPrincipale.Text = "Data Source=127.0.0.1,14339;Initial Catalog=Altro"
                                  f.txtIDNegozio.Text = "NEG09"
                                  f.txtPercentualeSconto.Text = "25"
                                  f.UiConferma.PerformClick()
                              End Sub)
            ' The connection string shown is the one in the exe config, at port 14330. The other
            ' fields show the stored mode, shop, FTP path, percentage and days.
            Assert.StartsWith("Data Source=127.0.0.1,14330;", mostrati(0))
            Assert.Equal({"SERVER", "NEG01", "ftp://127.0.0.1:2121/", "30", "30"}, mostrati.Skip(1).ToArray())
            Assert.Equal({"Impostazioni salvate con successo!"}, Messaggi)
            ' After a successful save, the settings window is still among the controls of
            ' VisualStyleManager1.
            Assert.Contains(frm.VisualStyleManager1.Controls, Function(c) TypeOf c Is Scontistica.frmImpostazioniServer)
            ' The shop and the percentage go to the general settings file, while the connection
            ' string goes to the exe config.
            Dim cfg As New Scontistica.fendalia.common.XMLFileConfig(FileGenerale)
            Assert.Equal("NEG09", cfg.GetSettingDefault("IDNegozio", ""))
            Assert.Equal("25", cfg.GetSettingDefault("PercentualeSconto", ""))
            Assert.Contains("connectionString=""Data Source=127.0.0.1,14339;Initial Catalog=Altro""", File.ReadAllText(config))

            ' The scan tab follows the new percentage: 10 * 100 / 25.
            Sql("INSERT INTO Insieme (ID, UserIns, DataIns) VALUES (1, 'SCO', '2026-01-01')")
            ' The voucher expires in ten days, so the scan accepts it and the minimum amount is
            ' computed with the newly saved percentage.
            Sql("INSERT INTO Sconto (ID, IdInsieme, Valore, Stato, DataScadenza, Barcode, UserIns, DataIns) VALUES (1, 1, 10, 0, @p0, 'UNO', 'SCO', '2026-01-01')", Now.AddDays(10))
            Esegui(Sub() VoucherTests.Invio(frm, "UNO"))
            Assert.Equal("40", frm.lblImportoMinimo.Text)
        Finally
            File.WriteAllText(config, configOriginale)
            Chiudi(frm)
        End Try
    End Sub

    <Fact>
    Public Sub J10_PercentageNotANumber_ShowsTheErrorAndTheStoredValues_AnnullaSavesNothing()
        Prepara("IDNegozio=NEG01", "PercentualeSconto=30")
        Dim config As String = Path.Combine(Cartella, "Scontistica.exe.config")
        Dim configOriginale As String = File.ReadAllText(config)
        Dim frm = ApriMain()
        Try
            ' The percentage text is read back after the click. A value that is not a number makes
            ' the window reload the stored 30 in place of "trenta".
            Dim dopo As String = Nothing
            Impostazioni(frm, Sub(f)
                                  f.txtCnnPrincipale.Text = "Data Source=127.0.0.1,14339;Initial Catalog=Altro"
                                  f.txtGiorniSyncCS.Text = "45"
                                  f.txtPercentualeSconto.Text = "trenta"
                                  f.UiConferma.PerformClick()
                                  dopo = f.txtPercentualeSconto.Text
                              End Sub)
            Assert.Single(Messaggi)
            Assert.StartsWith("Errore nella scrittura dei parametri: ", Messaggi(0))
            Assert.Equal("30", dopo)
            Assert.Equal(30, Scontistica.Manager.CFGManager.PercentualeSconto)
            ' Nothing of the form is saved, neither the connection string nor the days.
            Assert.Equal(configOriginale, File.ReadAllText(config))
            ' The 45 typed for the sync days is not kept either, so the failed save stores no
            ' field at all.
            Assert.Equal(30, Scontistica.Manager.CFGManager.GiorniDiSincronizzazione)

            ' Annulla closes the window without writing, so the shop stays NEG01 in the general
            ' settings file.
            Impostazioni(frm, Sub(f)
                                  f.txtIDNegozio.Text = "NEG09"
                                  f.UiButtonAnnulla.PerformClick()
                              End Sub)
            Assert.Equal("NEG01", New Scontistica.fendalia.common.XMLFileConfig(FileGenerale).GetSettingDefault("IDNegozio", ""))
        Finally
            File.WriteAllText(config, configOriginale)
            Chiudi(frm)
        End Try
    End Sub

    <Fact>
    Public Sub J11_MainWindowClosesOnlyForANewerVersion()
        Dim cartellaVersione As String = Environment.GetEnvironmentVariable("SCONTISTICA_UPDATE_FOLDER")
        Dim versione As String = Path.Combine(cartellaVersione, "Version.txt")
        Prepara()
        Try
            For Each caso In {New With {.Versione = "", .Chiusa = False}, New With {.Versione = "1.0.0.0", .Chiusa = False}, New With {.Versione = "1.0.0.1", .Chiusa = True}}
                If caso.Versione = "" Then File.Delete(versione) Else File.WriteAllText(versione, caso.Versione)
                Dim frm = ApriMain()
                ' The pending window messages are pumped, so that the check made at start has run
                ' before the window's state is read.
                For i As Integer = 1 To 5
                    Application.DoEvents()
                Next
                ' The window counts as closed when it is either disposed or hidden.
                Assert.Equal(caso.Chiusa, frm.IsDisposed OrElse Not frm.Visible)
                Chiudi(frm)
            Next
        Finally
            ' The version file is deleted, so later tests start with no update pending.
            File.Delete(versione)
        End Try
    End Sub

End Class
