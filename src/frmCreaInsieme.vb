Imports Scontistica.fendalia.common
Imports System.Transactions
Imports System.Data.Common

''' <summary>
''' Creates one Insieme row and a chosen number of Sconto rows in a single transaction, each Sconto
''' row carrying a generated barcode. On load, Init sets a default expiry date and builds the two
''' parameterised insert commands held in the class fields. Each save click then fills those same
''' commands and runs them repeatedly on one connection. GetBarcode (with GetMese) turns value,
''' expiry date and discount ID into the barcode. Init must run before saving, since btnSalva_Click
''' looks up parameters by name and only Init adds them.
''' </summary>
Public Class frmCreaInsieme
    Private cmdT As DbCommand = MyCastDB.NuovoCommand()
    Private cmdD As DbCommand = MyCastDB.NuovoCommand()
    Private Sub Crea_Insieme_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init()
    End Sub

    Private Sub Init()
        ' Default expiry is based on today. From 21 December (DateDiff -10 is not greater than
        ' -10) until year end it is 30 June next year; e.g. 25 December gives -6, so next June.
        ' From 21 June it is 31 December, and otherwise 30 June of this year.
        If DateDiff(DateInterval.Day, New DateTime(Now.Year, 12, 31), Now) > -10 Then
            'data di scadenza a giugno dell'anno dopo
            dtaDataScadenza.Value = New DateTime(Now.Year + 1, 6, 30)
        ElseIf DateDiff(DateInterval.Day, New DateTime(Now.Year, 6, 30), Now) > -10 Then
            'data di scadenza a dicembre
            dtaDataScadenza.Value = New DateTime(Now.Year, 12, 31)
        Else
            dtaDataScadenza.Value = New DateTime(Now.Year, 6, 30)
        End If
        'comando per la tabella 
        cmdT.CommandText = "INSERT INTO [Insieme] " & _
                    " ([ID],[DataCreazione],[ChiaveCript],[Note],[UserIns],[DataIns]) " & _
                    " VALUES(@ID,@DataCreazione,@ChiaveCript,@Note,@UserIns,@DataIns)"
        ' Parameters are added once per command and later only have their values replaced, so
        ' running Init again would add duplicate names.
        cmdT.Parameters.Add(MyCastDB.NuovoParametro("@ID", MyCastDB.tipiDati.Intero, 50))
        cmdT.Parameters.Add(MyCastDB.NuovoParametro("@DataCreazione", MyCastDB.tipiDati.Data, 50))
        cmdT.Parameters.Add(MyCastDB.NuovoParametro("@ChiaveCript", MyCastDB.tipiDati.Testo, 50))
        cmdT.Parameters.Add(MyCastDB.NuovoParametro("@Note", MyCastDB.tipiDati.Testo, 50))
        cmdT.Parameters.Add(MyCastDB.NuovoParametro("@UserIns", MyCastDB.tipiDati.Testo, 50))
        cmdT.Parameters.Add(MyCastDB.NuovoParametro("@DataIns", MyCastDB.tipiDati.Data, 50))

        'comando per gli sconti
        cmdD.CommandText = "INSERT INTO [Sconto] " & _
                    " ([ID],[IdInsieme],[Valore],[Stato],[DataScadenza],[Barcode],[UserIns],[DataIns])" & _
                    " VALUES(@ID,@IDInsieme,@Valore,@Stato,@DataScadenza,@Barcode, @UserIns, @DataIns)"
        cmdD.Parameters.Add(MyCastDB.NuovoParametro("@ID", MyCastDB.tipiDati.Intero, 50))
        cmdD.Parameters.Add(MyCastDB.NuovoParametro("@IDInsieme", MyCastDB.tipiDati.Intero, 50))
        cmdD.Parameters.Add(MyCastDB.NuovoParametro("@Valore", MyCastDB.tipiDati.Decimale, 50))
        cmdD.Parameters.Add(MyCastDB.NuovoParametro("@Stato", MyCastDB.tipiDati.Intero, 50))
        cmdD.Parameters.Add(MyCastDB.NuovoParametro("@DataScadenza", MyCastDB.tipiDati.Data, 50))
        cmdD.Parameters.Add(MyCastDB.NuovoParametro("@Barcode", MyCastDB.tipiDati.Testo, 50))
        cmdD.Parameters.Add(MyCastDB.NuovoParametro("@UserIns", MyCastDB.tipiDati.Testo, 50))
        cmdD.Parameters.Add(MyCastDB.NuovoParametro("@DataIns", MyCastDB.tipiDati.Data, 50))
    End Sub

    Private Sub btnSalva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSalva.Click
        ' Captured once so the Insieme row and every Sconto row share the same DataIns, while
        ' DataCreazione reads the clock again.
        Dim dtaOraIns As DateTime = Now
        Dim intIDInsieme As Integer
        Dim intIDSconto As Integer
        Try
            ' Any exception, including a bad quantity or value, skips Complete, so disposing the
            ' scope rolls back the Insieme row and all Sconto rows together.
            Using t As New TransactionScope(TransactionScopeOption.Required, fendalia.common.SQLDatabase.objTO)
                Using cn = SQLDatabase.getNewOpenConnection()
                    intIDInsieme = fendalia.common.ContatoreManager.getInstance.getLngContatore(cn, "Insieme")
                    cmdT.Parameters("@ID").Value = intIDInsieme
                    cmdT.Parameters("@DataCreazione").Value = Now
                    cmdT.Parameters("@ChiaveCript").Value = Manager.CFGManager.ChiaveCript
                    ' Stores the quantity text as typed, before it is converted for the loop.
                    cmdT.Parameters("@Note").Value = "Tot: " & txtQta.Text
                    cmdT.Parameters("@UserIns").Value = "SCO"
                    cmdT.Parameters("@DataIns").Value = dtaOraIns
                    cmdT.Connection = cn
                    'crea l'insieme
                    cmdT.ExecuteNonQuery()
                    'crea gli sconti
                    cmdD.Connection = cn
                    ' A quantity of 3 runs x = 0 to 2. Zero or a negative number still creates the
                    ' Insieme row with no discounts, and non-numeric text throws into the Catch.
                    For x As Integer = 0 To CInt(txtQta.Text) - 1
                        ' Each discount draws its own counter value on the same connection, and
                        ' that ID also feeds the barcode.
                        intIDSconto = fendalia.common.ContatoreManager.getInstance.getLngContatore(cn, "Sconto")
                        cmdD.Parameters("@ID").Value = intIDSconto
                        cmdD.Parameters("@IDInsieme").Value = intIDInsieme
                        cmdD.Parameters("@Valore").Value = CDec(txtValore.Text)
                        cmdD.Parameters("@Stato").Value = 0
                        cmdD.Parameters("@DataScadenza").Value = dtaDataScadenza.Value
                        cmdD.Parameters("@Barcode").Value = GetBarcode(CDec(txtValore.Text), dtaDataScadenza.Value, intIDSconto)
                        cmdD.Parameters("@UserIns").Value = "SCO"
                        cmdD.Parameters("@DataIns").Value = dtaOraIns
                        cmdD.ExecuteNonQuery()
                    Next
                End Using
                t.Complete()
            End Using
            ' The form closes only after the transaction completes. On error it stays open with
            ' its inputs.
            Me.Close()
        Catch ex As Exception
            ' Prefers the inner exception's message when one exists.
            Dim strErrore As String = If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message)
            frmMsgBox.MostraMessaggio("ERRORE nella creazione degli sconti." & vbCrLf & strErrore, frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si, Nothing, Nothing)
        End Try
    End Sub

    'crea il barcode :
    'barcode a 14 caratteri
    'i primi 7 derivano da data scadenza - valore
    'gli ultimi 7 sono l'ID crittografato 
    Private Function GetBarcode(ByVal decValore As Decimal, ByVal dtaScadenza As Date, ByVal intIDSconto As Integer) As String
        ' Builds yy, month letter, dd and the value as two digits. For 30 June 2025 and value 10
        ' this gives "25F3010". A value of 100 or more makes the text longer, and only the first 7
        ' characters are used.
        Dim str As String = Format(dtaScadenza, "yy") & GetMese(dtaScadenza) & Format(dtaScadenza, "dd") & Format(decValore, "00")
        Dim strIDSconto As String = Format(intIDSconto, "0000000") 'ID
        Dim intCarattere As Integer
        Dim Barcode As String = ""
        For x As Integer = 0 To 6
            ' Character x is shifted by the ID digit read from the right. For ID 123 ("0000123"),
            ' x=0 adds 3, so '2' (50) becomes 53, '5'.
            intCarattere = Asc(str.ToCharArray().ElementAt(x)) + CInt(strIDSconto.Substring(6 - x, 1))
            ' Results past '9' jump 7 codes, skipping the punctuation before 'A'. '9'+1 = 58
            ' becomes 65 'A', and 'F'+3 = 73 becomes 80 'P'.
            If intCarattere >= 48 + 10 Then
                intCarattere += 7
            End If
            ' Codes 91 to 94 are folded back onto letters. For example, 'L' + 9 + 7 = 92 becomes
            ' 'F'.
            Select Case intCarattere
                Case 91
                    intCarattere = Asc("A")
                Case 92
                    intCarattere = Asc("F")
                Case 93
                    intCarattere = Asc("I")
                Case 94
                    intCarattere = Asc("D")
            End Select
            ' A code still 91 or above shows a message box but is appended anyway.
            If intCarattere >= 91 Then
                MsgBox("ufffffff")
            End If
            Barcode &= Chr(intCarattere)
        Next
        ' The last part is the ID plus the numeric ChiaveCript, padded to 7 digits. ID 123 with
        ' key 500 gives "0000623". A non-numeric key throws, and a sum of 10,000,000 or more makes
        ' the barcode longer than 14.
        intIDSconto += CInt(Manager.CFGManager.ChiaveCript)
        Barcode &= Format(intIDSconto, "0000000") 'ID
        Return Barcode
    End Function

    ''' <summary>
    ''' Maps January to December onto the letters A to L for the barcode prefix.
    ''' </summary>
    Private Function GetMese(ByVal dtaScadenza As Date) As String
        Select Case Month(dtaScadenza)
            Case 1
                Return "A"
            Case 2
                Return "B"
            Case 3
                Return "C"
            Case 4
                Return "D"
            Case 5
                Return "E"
            Case 6
                Return "F"
            Case 7
                Return "G"
            Case 8
                Return "H"
            Case 9
                Return "I"
            Case 10
                Return "J"
            Case 11
                Return "K"
            Case 12
                Return "L"
            Case Else
                Return "M"
        End Select
    End Function
End Class
