''' <summary>
''' The vouchers of the batches chosen in the main grid, printed on pages with one box per voucher
''' holding its barcode, value and expiry, ten to a page. The pages come from pdDocumento: the
''' preview shows them and the Stampa button sends the same document to the printer.
''' </summary>
Public Class frmStampa

    Private Const BuoniPerPagina As Integer = 10
    Friend lstSconti As New List(Of ScontisticaDataSet.ScontoRow)
    Private intPrimo As Integer

    ''' <summary>
    ''' strListaID is a list of Insieme IDs such as "(4,7)". The vouchers are read with the program's
    ''' ScontoTableAdapter and kept when their IdInsieme is in the list.
    ''' </summary>
    Public Sub CaricaReport(ByVal strListaID As String)
        Dim lstID As New List(Of Integer)
        For Each strID As String In strListaID.Trim("("c, ")"c).Split(","c)
            If strID.Trim <> "" Then lstID.Add(CInt(strID))
        Next

        Dim ds As New ScontisticaDataSet
        Dim ta As New ScontisticaDataSetTableAdapters.ScontoTableAdapter
        ta.Fill(ds.Sconto)
        lstSconti.Clear()
        For Each r As ScontisticaDataSet.ScontoRow In ds.Sconto.Rows
            If lstID.Contains(r.IdInsieme) Then lstSconti.Add(r)
        Next

        ppcAnteprima.InvalidatePreview()
    End Sub

    Private Sub pdDocumento_BeginPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles pdDocumento.BeginPrint
        intPrimo = 0
    End Sub

    Private Sub pdDocumento_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles pdDocumento.PrintPage
        DisegnaPagina(e.Graphics, e.MarginBounds, intPrimo)
        intPrimo += BuoniPerPagina
        e.HasMorePages = intPrimo < lstSconti.Count
    End Sub

    ''' <summary>Mono's preview leaves its own print controller on the document: print to the printer.</summary>
    Private Sub btnStampa_Click(sender As System.Object, e As System.EventArgs) Handles btnStampa.Click
        pdDocumento.PrintController = New System.Drawing.Printing.StandardPrintController
        pdDocumento.Print()
    End Sub

    Private Sub DisegnaPagina(ByVal g As Graphics, ByVal area As Rectangle, ByVal primo As Integer)
        Dim larghezza As Integer = area.Width \ 2
        Dim altezza As Integer = area.Height \ (BuoniPerPagina \ 2)
        Using fntTitolo As New Font("Arial", 12, FontStyle.Bold), fntTesto As New Font("Arial", 10), fntBarcode As New Font(FontFamily.GenericMonospace, 16, FontStyle.Bold)
            For i As Integer = 0 To Math.Min(BuoniPerPagina, lstSconti.Count - primo) - 1
                Dim r As ScontisticaDataSet.ScontoRow = lstSconti(primo + i)
                Dim riquadro As New Rectangle(area.Left + (i Mod 2) * larghezza, area.Top + (i \ 2) * altezza, larghezza - 10, altezza - 10)
                g.DrawRectangle(Pens.Black, riquadro)
                g.DrawString("Buono sconto " & Format(r.Valore, "0.00"), fntTitolo, Brushes.Black, riquadro.Left + 8, riquadro.Top + 8)
                g.DrawString("Scadenza: " & Format(r.DataScadenza, "dd/MM/yyyy"), fntTesto, Brushes.Black, riquadro.Left + 8, riquadro.Top + 32)
                g.DrawString(r.Barcode, fntBarcode, Brushes.Black, riquadro.Left + 8, riquadro.Top + 56)
            Next
        End Using
    End Sub

End Class
