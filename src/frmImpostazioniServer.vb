Public Class frmImpostazioniServer

#Region " costanti "

    Private CstvServer As String
    Private CstvIstanza As String
    Private CstvDatabase As String
    Private CstvUsername As String
    Private CstvPassword As String

#End Region

    Private Sub frmImpostazioniServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frmMain.VisualStyleManager1.AddControl(Me, True)
    End Sub

    ''' <summary>
    ''' Settings are read after the form is visible, so a read error appears over the open window.
    ''' </summary>
    Private Sub frmImpostazioniServer_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        caricaImpostazioni()
    End Sub

    Public Sub caricaImpostazioni()
        Try
            Dim doc As New Xml.XmlDocument()
            ' Without a resolver, any DTD or external entity the file references is not fetched
            ' while loading.
            doc.XmlResolver = Nothing

            ' The relative path is resolved against the current working directory, which may
            ' differ from the executable's folder.
            doc.Load(".\Scontistica.exe.config")

            Dim nodoCnn As Xml.XmlNode = doc.SelectSingleNode("configuration/connectionStrings/add[@name='Scontistica.My.MySettings.ConnectionString']")
            If (nodoCnn Is Nothing) Then
                Throw New Exception("Stringa di connessione mancante")
            Else
                ' If the node lacks a connectionString attribute, this throws and the catch below
                ' shows the error.
                txtCnnPrincipale.Text = nodoCnn.Attributes("connectionString").Value
            End If

            cmbModalita.SelectedValue = Manager.CFGManager.Modalita
            txtIDNegozio.Text = Manager.CFGManager.IDNegozio
            txtFilesSRCPath.Text = Manager.CFGManager.FilesSrcPath
            txtFTPPath.Text = Manager.CFGManager.FTPPath
            txtFTPPassword.Text = Manager.CFGManager.FTPPassword
            txtPercentualeSconto.Text = CStr(Manager.CFGManager.PercentualeSconto)
            txtGiorniSyncCS.Text = CStr(Manager.CFGManager.GiorniDiSincronizzazione)

        Catch err As Exception
            frmMsgBox.MostraMessaggio("Errore nella lettura dei parametri: " & err.Message, frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si, Nothing, Nothing)
        End Try
    End Sub

    Private Sub UiConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiConferma.Click


        Try
            Dim doc As New Xml.XmlDocument()
            doc.XmlResolver = Nothing

            doc.Load(".\Scontistica.exe.config")

            Dim nodoCnn As Xml.XmlNode = doc.SelectSingleNode("configuration/connectionStrings/add[@name='Scontistica.My.MySettings.ConnectionString']")
            If (nodoCnn Is Nothing) Then
                Throw New Exception("Stringa di connessione mancante")
            Else
                nodoCnn.Attributes("connectionString").Value = txtCnnPrincipale.Text

                ' The config file is written before the other settings, so a later failure leaves
                ' the new connection string saved.
                doc.Save(".\Scontistica.exe.config")
            End If

            ' With nothing selected, SelectedValue is Nothing and ToString throws.
            Manager.CFGManager.Modalita = cmbModalita.SelectedValue.ToString
            Manager.CFGManager.IDNegozio = txtIDNegozio.Text
            Manager.CFGManager.FilesSrcPath = txtFilesSRCPath.Text
            Manager.CFGManager.FTPPath = txtFTPPath.Text
            Manager.CFGManager.FTPPassword = txtFTPPassword.Text
            ' CInt throws on empty or non-numeric text; the days value is stored before the
            ' percentage is converted.
            Manager.CFGManager.GiorniDiSincronizzazione = CInt(txtGiorniSyncCS.Text)
            Manager.CFGManager.PercentualeSconto = CInt(txtPercentualeSconto.Text)

            frmMsgBox.MostraMessaggio("Impostazioni salvate con successo!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si, Nothing, Nothing)
            Me.Close()
        Catch err As Exception
            frmMsgBox.MostraMessaggio("Errore nella scrittura dei parametri: " & err.Message, frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si, Nothing, Nothing)
            'riapri la maschera come se non fosse successo niente
            caricaImpostazioni()
        End Try
    End Sub

    Private Sub UiButtonAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButtonAnnulla.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns a detached appender-ref element with an empty namespace; the caller must insert it.
    ''' </summary>
    Private Function creaNodoAppender(ByRef doc As Xml.XmlDocument, ByVal ref As String) As Xml.XmlNode
        Dim nuovoNodo As Xml.XmlNode = doc.CreateNode(Xml.XmlNodeType.Element, "appender-ref", "")
        Dim nuovoAttributo As Xml.XmlAttribute = doc.CreateAttribute("ref")

        nuovoAttributo.Value = ref
        nuovoNodo.Attributes.Append(nuovoAttributo)

        Return nuovoNodo
    End Function

End Class
