''' <summary>
''' Settings form that shows the main database connection string, read from the program's own config
''' file, and the shop, file-path, FTP, discount and sync-days settings held by Manager.CFGManager,
''' and writes them back on confirm. Load only registers the form's visual style, and the values are
''' filled in once the form is Shown. Confirm converts the typed values first, then writes the
''' connection string into the XML file, then assigns the CFGManager settings. Any error is shown in
''' a message box and the controls are reloaded.
''' </summary>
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

    Private Sub frmImpostazioniServer_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        caricaImpostazioni()
    End Sub

    Public Sub caricaImpostazioni()
        Try
            Dim doc As New Xml.XmlDocument()
            ' With no resolver, loading does not fetch external DTDs or entities referenced by the
            ' file.
            doc.XmlResolver = Nothing

            ' The program's own configuration file, next to the executable.
            doc.Load(Application.StartupPath & "\Scontistica.exe.config")

            ' Picks the connectionStrings add element whose name matches exactly. If it is absent,
            ' the thrown exception goes to the Catch, which only shows the message.
            Dim nodoCnn As Xml.XmlNode = doc.SelectSingleNode("configuration/connectionStrings/add[@name='Scontistica.My.MySettings.ConnectionString']")
            If (nodoCnn Is Nothing) Then
                Throw New Exception("Stringa di connessione mancante")
            Else
                txtCnnPrincipale.Text = nodoCnn.Attributes("connectionString").Value
            End If

            ' If an earlier step throws, the remaining controls keep whatever they held before,
            ' because the Catch only reports the error.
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
            ' Every value is read and converted before anything is saved, so a bad value (no
            ' mode selected, a days or percentage value that is not a number) saves nothing.
            Dim strModalita As String = cmbModalita.SelectedValue.ToString
            ' CInt accepts text such as "7" and gives 7. Text like "abc" or an empty box throws
            ' InvalidCastException, which sends control to the Catch before the file is touched.
            Dim intGiorniSync As Integer = CInt(txtGiorniSyncCS.Text)
            Dim intPercentualeSconto As Integer = CInt(txtPercentualeSconto.Text)

            Dim doc As New Xml.XmlDocument()
            doc.XmlResolver = Nothing

            doc.Load(Application.StartupPath & "\Scontistica.exe.config")

            Dim nodoCnn As Xml.XmlNode = doc.SelectSingleNode("configuration/connectionStrings/add[@name='Scontistica.My.MySettings.ConnectionString']")
            If (nodoCnn Is Nothing) Then
                Throw New Exception("Stringa di connessione mancante")
            Else
                ' Only this attribute changes; the rest of the loaded XML is saved back as it was
                ' read.
                nodoCnn.Attributes("connectionString").Value = txtCnnPrincipale.Text

                ' The file is written before the CFGManager assignments below, so the connection
                ' string is already stored when those run.
                doc.Save(Application.StartupPath & "\Scontistica.exe.config")
            End If

            Manager.CFGManager.Modalita = strModalita
            Manager.CFGManager.IDNegozio = txtIDNegozio.Text
            Manager.CFGManager.FilesSrcPath = txtFilesSRCPath.Text
            Manager.CFGManager.FTPPath = txtFTPPath.Text
            Manager.CFGManager.FTPPassword = txtFTPPassword.Text
            Manager.CFGManager.GiorniDiSincronizzazione = intGiorniSync
            Manager.CFGManager.PercentualeSconto = intPercentualeSconto

            frmMsgBox.MostraMessaggio("Impostazioni salvate con successo!", frmMsgBox.tipoFinestra.Ok, frmMsgBox.defaultposition.Si, Nothing, Nothing)
            ' The form closes only after the success message, and only when every step above
            ' completed.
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
    ''' Builds an appender-ref element carrying a ref attribute set to the given text. The node is
    ''' created by doc but not inserted anywhere, so the caller must append it.
    ''' </summary>
    Private Function creaNodoAppender(ByRef doc As Xml.XmlDocument, ByVal ref As String) As Xml.XmlNode
        Dim nuovoNodo As Xml.XmlNode = doc.CreateNode(Xml.XmlNodeType.Element, "appender-ref", "")
        Dim nuovoAttributo As Xml.XmlAttribute = doc.CreateAttribute("ref")

        nuovoAttributo.Value = ref
        nuovoNodo.Attributes.Append(nuovoAttributo)

        Return nuovoNodo
    End Function

End Class
