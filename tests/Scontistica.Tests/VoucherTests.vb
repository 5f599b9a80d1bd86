Imports System.Reflection

''' <summary>Creating, printing, scanning and confirming vouchers from the main window.</summary>
Public Class VoucherTests

    Friend Shared Sub Invio(frm As Scontistica.frmMain, codice As String)
        ' The code is typed into the scan box and Enter is pressed, which is the path the main
        ' window uses to look up a voucher.
        frm.txtNuovoSconto.Text = codice
        Tasto(frm.txtNuovoSconto, Keys.Enter)
    End Sub

    Private Shared Sub Buono(id As Integer, barcode As String, valore As Decimal, scadenza As Date, Optional stato As Integer = 0)
        ' Batch 1 is created only if it is missing, so several vouchers can share it. Stato 0 is
        ' the unused state that the scan accepts.
        If CInt(Sql("SELECT COUNT(*) FROM Insieme WHERE ID = 1")) = 0 Then Sql("INSERT INTO Insieme (ID, Note, UserIns, DataIns) VALUES (1, 'Tot: 4', 'SCO', '2026-01-01')")
        Sql("INSERT INTO Sconto (ID, IdInsieme, Valore, Stato, DataScadenza, Barcode, UserIns, DataIns) VALUES (@p0, 1, @p1, @p2, @p3, @p4, 'SCO', '2026-01-01')", id, valore, stato, scadenza, barcode)
    End Sub

    ''' <summary>
    ''' The function returns True only if the creation window opened. Any other window is closed
    ''' unused. The value is 10 and the quantity is as given, and the window is closed if the save
    ''' left it open.
    ''' </summary>
    Private Shared Function CreaInsieme(frm As Scontistica.frmMain, quantita As String) As Boolean
        Dim aperta As Boolean = False
        Esegui(Sub() frm.btnCreaSconti.PerformClick(),
               Sub(f)
                   Dim crea As Scontistica.frmCreaInsieme = TryCast(f, Scontistica.frmCreaInsieme)
                   If crea Is Nothing Then f.Close() : Return
                   aperta = True
                   crea.txtValore.Text = "10"
                   crea.txtQta.Text = quantita
                   crea.btnSalva.PerformClick()
                   If crea.Visible Then crea.Close()
               End Sub)
        Return aperta
    End Function

    <Fact>
    Public Sub J3_CreaInsieme_WritesTheBatchAndItsVouchers()
        ' With key 1234, three vouchers produce batch 1 with note "Tot: 3" and vouchers 1 to 3,
        ' each with a 14-character barcode. The Sconto counter is left at 3, and the batch grid
        ' shows one row.
        Prepara("ChiaveCript=1234")
        Dim frm = ApriMain()
        Try
            Assert.True(CreaInsieme(frm, "3"))
            Assert.Empty(Messaggi)
            Assert.Equal("Tot: 3", Sql("SELECT Note FROM Insieme WHERE ID = 1 AND ChiaveCript = '1234'"))
            Assert.Equal(3, CInt(Sql("SELECT COUNT(*) FROM Sconto WHERE IdInsieme = 1 AND Stato = 0 AND Valore = 10 AND length(Barcode) = 14 AND ID IN (1, 2, 3)")))
            Assert.Equal(3, CInt(Sql("SELECT Valore FROM Contatore WHERE IDContatore = 'Sconto'")))
            Assert.Single(frm.grdGriglia.GetRows())
        Finally
            Chiudi(frm)
        End Try
    End Sub

    <Fact>
    Public Sub J3_QuantityNotANumber_ShowsTheErrorAndWritesNoVoucher()
        Prepara()
        Dim frm = ApriMain()
        Try
            CreaInsieme(frm, "tre")
            Assert.Single(Messaggi)
            ' The error message opens with the fixed line followed by CRLF, and no voucher row is
            ' written.
            Assert.StartsWith("ERRORE nella creazione degli sconti." & vbCrLf, Messaggi(0))
            Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM Sconto")))
        Finally
            Chiudi(frm)
        End Try
    End Sub

    ''' <summary>
    ''' The barcode is built from value, expiry, id and the ChiaveCript key. The first and third
    ''' cases differ only in id, which changes the code. GetBarcode is private, so it is called
    ''' through reflection on a new creation window.
    ''' </summary>
    <Theory>
    <InlineData(10, "2026-12-31", 1, "36S31100001235")>
    <InlineData(19, "2026-06-30", 1234567, "9CR733A1235801")>
    <InlineData(10, "2026-12-31", 800, "26A31100002034")>
    Public Sub GetBarcode_FromExpiryValueIdAndKey(valore As Decimal, scadenza As String, id As Integer, atteso As String)
        Prepara("ChiaveCript=1234")
        Using f As New Scontistica.frmCreaInsieme
            Dim m = GetType(Scontistica.frmCreaInsieme).GetMethod("GetBarcode", BindingFlags.NonPublic Or BindingFlags.Instance)
            Assert.Equal(atteso, m.Invoke(f, {valore, Date.Parse(scadenza), id}))
        End Using
    End Sub

    <Fact>
    Public Sub J4_Stampa_PrintsTheVouchersOfTheSelectedBatches()
        Prepara()
        ' Batches 1 and 2 hold 12 vouchers (two pages), batch 3 another 9.
        Sql("INSERT INTO Insieme (ID, Note, UserIns, DataIns) VALUES (1, 'Tot', 'SCO', '2026-01-01'), (2, 'Tot', 'SCO', '2026-01-01'), (3, 'Tot', 'SCO', '2026-01-01')")
        For id As Integer = 1 To 21
            ' Ids 1 and 2 go to batch 1, ids 3 to 12 to batch 2, and ids 13 to 21 to batch 3. For
            ' example, id 12 gives batch 2 and id 13 gives batch 3.
            Dim insieme As Integer = If(id <= 2, 1, If(id <= 12, 2, 3))
            Sql("INSERT INTO Sconto (ID, IdInsieme, Valore, Stato, DataScadenza, Barcode, UserIns, DataIns) VALUES (@p0, @p1, 5, 0, '2026-12-31', @p2, 'SCO', '2026-01-01')", id, insieme, "B" & id)
        Next
        Dim frm = ApriMain()
        Try
            Dim stampati As New List(Of String)
            Dim pagine As Integer = -1
            ' The print window's document is given a PreviewPrintController, so the pages are
            ' rendered in memory and counted instead of going to a printer. The window's voucher
            ' list records which barcodes were printed.
            Dim apri = Sub() Esegui(Sub() frm.btnStampa.PerformClick(),
                                    Sub(f)
                                        Try
                                            Dim stampa = CType(f, Scontistica.frmStampa)
                                            Dim anteprima As New Drawing.Printing.PreviewPrintController
                                            stampa.pdDocumento.PrintController = anteprima
                                            stampa.pdDocumento.Print()
                                            pagine = anteprima.GetPreviewPageInfo().Length
                                            stampati.AddRange(stampa.lstSconti.Select(Function(r) r.Barcode))
                                        Finally
                                            f.Close()
                                        End Try
                                    End Sub)
            ' With no batch selected, pagine stays at -1, so the print step never ran.
            frm.grdGriglia.ClearSelection()
            apri()
            Assert.Equal(-1, pagine)
            ' Rows 0 and 1 are batches 1 and 2. Their 12 vouchers fill two pages, and the barcodes
            ' are compared sorted because their order is not checked.
            frm.grdGriglia.Rows(0).Selected = True
            frm.grdGriglia.Rows(1).Selected = True
            apri()
            Assert.Equal(2, pagine)
            Assert.Equal(Enumerable.Range(1, 12).Select(Function(i) "B" & i).OrderBy(Function(b) b), stampati.OrderBy(Function(b) b))
        Finally
            Chiudi(frm)
        End Try
    End Sub

    <Fact>
    Public Sub J5_J6_ScanListsValidVouchersAndConfirmMarksThemUsed()
        Prepara("Modalita=CLIENT", "IDNegozio=NEG01", "PercentualeSconto=30")
        Sql("INSERT INTO Negozio (IDNegozio, IDCliente) VALUES ('NEG01', 1)")
        Buono(1, "UNO", 10, Now.AddDays(1))
        Buono(2, "DUE", 20, Now.AddDays(30))
        Dim frm = ApriMain()
        Try
            Esegui(Sub()
                       Invio(frm, "UNO")
                       Invio(frm, "DUE")
                   End Sub)
            Assert.Empty(Messaggi)
            ' The two values add up to 10 + 20 = 30. With the percentage at 30, the minimum amount
            ' is 30 * 100 / 30 = 100.
            Assert.Equal(2, frm.grdBuoni.Rows.Count)
            Assert.Equal("30", frm.lblSconto.Text)
            Assert.Equal("100", frm.lblImportoMinimo.Text)

            ' Confirming empties the list and marks both vouchers used by NEG01, setting both the
            ' use and the change fields. A later scan of the same code is refused as already used.
            Esegui(Sub() frm.cmdConfermaSconto.PerformClick())
            Assert.Equal(0, frm.grdBuoni.Rows.Count)
            Assert.Equal(2, CInt(Sql("SELECT COUNT(*) FROM Sconto WHERE Stato = 1 AND IDNegozioUtilizzo = 'NEG01' AND UserMod = 'NEG01' AND DataUtilizzo IS NOT NULL AND DataMod IS NOT NULL")))

            Esegui(Sub() Invio(frm, "UNO"))
            Assert.Equal({"ATTENZIONE! Lo sconto è già stato utilizzato! Impossibile utilizzarlo."}, Messaggi)
        Finally
            Chiudi(frm)
        End Try
    End Sub

    <Fact>
    Public Sub J6_DatabaseDown_ConfirmShowsTheErrorAndKeepsTheList()
        Prepara("Modalita=CLIENT", "IDNegozio=NEG01")
        Buono(1, "UNO", 10, Now.AddDays(1))
        Dim frm = ApriMain()
        Try
            Esegui(Sub() Invio(frm, "UNO"))
            ' The assignment throws, but the next confirm still reaches the unavailable database
            ' and fails.
            Assert.ThrowsAny(Of Exception)(Sub() Scontistica.fendalia.common.SQLDatabase.ConnectionString = DatabaseSpento)
            Esegui(Sub() frm.cmdConfermaSconto.PerformClick())
            Assert.Equal({"Errore in importazione scontistica!"}, Messaggi)
            ' The failed confirm keeps the scanned list, so the same list can be confirmed once
            ' the database answers again.
            Assert.Equal(1, frm.grdBuoni.Rows.Count)

            ' Once the database answers again, the same list is confirmed.
            Scontistica.fendalia.common.SQLDatabase.ConnectionString = ConnectionString
            Esegui(Sub() frm.cmdConfermaSconto.PerformClick())
            Assert.Equal(0, frm.grdBuoni.Rows.Count)
            Assert.Equal(1, CInt(Sql("SELECT Stato FROM Sconto WHERE ID = 1")))
        Finally
            ' The connection string is restored here too, in case an assertion fails while the
            ' database is still set as unavailable.
            Scontistica.fendalia.common.SQLDatabase.ConnectionString = ConnectionString
            Chiudi(frm)
        End Try
    End Sub

    <Fact>
    Public Sub J5_ScanRefusesExpiredRepeatedAndUnknownCodes()
        Prepara("Modalita=CLIENT", "IDNegozio=NEG01")
        ' A voucher whose expiry is today is already refused as expired, while one expiring
        ' tomorrow is accepted.
        Buono(1, "OGGI", 10, Now.Date)
        Buono(2, "DOMANI", 20, Now.Date.AddDays(1))
        Dim frm = ApriMain()
        Try
            Esegui(Sub()
                       Invio(frm, "OGGI")
                       Invio(frm, "DOMANI")
                       Invio(frm, "DOMANI")
                       Invio(frm, "NESSUNO")
                   End Sub)
            ' A second scan of the same code is refused as just read, and an unknown code is
            ' reported as not found. Only DOMANI remains in the list.
            Assert.Equal({"ATTENZIONE! Lo sconto è SCADUTO! Impossibile utilizzarlo.", "ATTENZIONE! Buono appena letto!", "Codice non Trovato"}, Messaggi)
            Assert.Equal(1, frm.grdBuoni.Rows.Count)
            Assert.Equal("20", frm.lblSconto.Text)
            ' With the percentage at 30, the minimum is 20 * 100 / 30 = 66.67, which is shown as
            ' 67.
            Assert.Equal("67", frm.lblImportoMinimo.Text)
        Finally
            Chiudi(frm)
        End Try
    End Sub

End Class
