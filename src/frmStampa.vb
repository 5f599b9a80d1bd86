Imports System.Drawing.Printing

''' <summary>
''' Print preview of the vouchers of the batches chosen in the main grid: one box per voucher with
''' its barcode, value and expiry, ten to a page.
''' </summary>
Public Class frmStampa

    Private Const BuoniPerPagina As Integer = 10
    Friend lstSconti As New List(Of ScontisticaDataSet.ScontoRow)
    Private intProssimo As Integer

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

        ppcAnteprima.Document = docStampa
        ppcAnteprima.InvalidatePreview()
    End Sub

    Private Sub docStampa_BeginPrint(sender As Object, e As PrintEventArgs) Handles docStampa.BeginPrint
        intProssimo = 0
    End Sub

    Private Sub docStampa_PrintPage(sender As Object, e As PrintPageEventArgs) Handles docStampa.PrintPage
        Dim larghezza As Integer = e.MarginBounds.Width \ 2
        Dim altezza As Integer = e.MarginBounds.Height \ (BuoniPerPagina \ 2)
        Using fntTitolo As New Font("Arial", 12, FontStyle.Bold), fntTesto As New Font("Arial", 10), fntBarcode As New Font(FontFamily.GenericMonospace, 16, FontStyle.Bold)
            For i As Integer = 0 To BuoniPerPagina - 1
                If intProssimo >= lstSconti.Count Then Exit For
                Dim r As ScontisticaDataSet.ScontoRow = lstSconti(intProssimo)
                Dim riquadro As New Rectangle(e.MarginBounds.Left + (i Mod 2) * larghezza, e.MarginBounds.Top + (i \ 2) * altezza, larghezza - 10, altezza - 10)
                e.Graphics.DrawRectangle(Pens.Black, riquadro)
                e.Graphics.DrawString("Buono sconto " & Format(r.Valore, "0.00"), fntTitolo, Brushes.Black, riquadro.Left + 8, riquadro.Top + 8)
                e.Graphics.DrawString("Scadenza: " & Format(r.DataScadenza, "dd/MM/yyyy"), fntTesto, Brushes.Black, riquadro.Left + 8, riquadro.Top + 32)
                e.Graphics.DrawString(r.Barcode, fntBarcode, Brushes.Black, riquadro.Left + 8, riquadro.Top + 56)
                intProssimo += 1
            Next
        End Using
        e.HasMorePages = intProssimo < lstSconti.Count
    End Sub

End Class
