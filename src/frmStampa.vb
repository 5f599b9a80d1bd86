''' <summary>
''' Preview of the vouchers of the batches chosen in the main grid: A4 pages with one box per
''' voucher holding its barcode, value and expiry, ten to a page.
''' </summary>
Public Class frmStampa

    Private Const BuoniPerPagina As Integer = 10
    Private Shared ReadOnly Pagina As New Size(827, 1169)
    Friend lstSconti As New List(Of ScontisticaDataSet.ScontoRow)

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

        pnlPagine.Controls.Clear()
        For primo As Integer = 0 To lstSconti.Count - 1 Step BuoniPerPagina
            Dim bmp As New Bitmap(Pagina.Width, Pagina.Height)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                DisegnaPagina(g, New Rectangle(60, 60, Pagina.Width - 120, Pagina.Height - 120), primo)
            End Using
            pnlPagine.Controls.Add(New PictureBox With {.Image = bmp, .Size = Pagina, .Margin = New Padding(10)})
        Next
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
