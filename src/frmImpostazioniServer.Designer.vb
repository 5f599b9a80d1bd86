<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImpostazioniServer
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.uiPanelBottom = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelBottomContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.UiButtonAnnulla = New Janus.Windows.EditControls.UIButton
        Me.UiConferma = New Janus.Windows.EditControls.UIButton
        Me.uiImpostazioni = New Janus.Windows.UI.Dock.UIPanelGroup
        Me.uiConnessioni = New Janus.Windows.UI.Dock.UIPanel
        Me.uiConnessioniContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.UiGroupBox1 = New Janus.Windows.EditControls.UIGroupBox
        Me.Label59 = New System.Windows.Forms.Label
        Me.chkVisualizzaTempi = New System.Windows.Forms.CheckBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtCnnPrincipale = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtCnnSysLog = New System.Windows.Forms.TextBox
        Me.chkSYSFile = New System.Windows.Forms.CheckBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkSysSQL = New System.Windows.Forms.CheckBox
        Me.txtCnnUserLog = New System.Windows.Forms.TextBox
        Me.chkSysMDB = New System.Windows.Forms.CheckBox
        Me.chkUserFile = New System.Windows.Forms.CheckBox
        Me.chkUserSQL = New System.Windows.Forms.CheckBox
        Me.chkUserMDB = New System.Windows.Forms.CheckBox
        Me.uiGenerali = New Janus.Windows.UI.Dock.UIPanel
        Me.uiGeneraliContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.UiGroupBox2 = New Janus.Windows.EditControls.UIGroupBox
        Me.cmbModalita = New Janus.Windows.EditControls.UIComboBox
        Me.Label89 = New System.Windows.Forms.Label
        Me.txtGiorniSyncCS = New System.Windows.Forms.TextBox
        Me.Label90 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.txtFTPPath = New System.Windows.Forms.TextBox
        Me.txtFTPPassword = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtFilesSRCPath = New System.Windows.Forms.TextBox
        Me.uiNegozio = New Janus.Windows.UI.Dock.UIPanel
        Me.uiCassaContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.UiGroupBox3 = New Janus.Windows.EditControls.UIGroupBox
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.txtIDProcesso = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtIDNegozio = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label125 = New System.Windows.Forms.Label
        Me.fileDatabase = New System.Windows.Forms.OpenFileDialog
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.chkSogliaBloccoClient = New System.Windows.Forms.CheckBox
        Me.uiPanelReportContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.uiPanelReport = New Janus.Windows.UI.Dock.UIPanel
        Me.cartellaCassa = New System.Windows.Forms.FolderBrowserDialog
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPercentualeSconto = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelBottom.SuspendLayout()
        Me.uiPanelBottomContainer.SuspendLayout()
        CType(Me.uiImpostazioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiImpostazioni.SuspendLayout()
        CType(Me.uiConnessioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiConnessioni.SuspendLayout()
        Me.uiConnessioniContainer.SuspendLayout()
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox1.SuspendLayout()
        CType(Me.uiGenerali, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiGenerali.SuspendLayout()
        Me.uiGeneraliContainer.SuspendLayout()
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox2.SuspendLayout()
        CType(Me.uiNegozio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiNegozio.SuspendLayout()
        Me.uiCassaContainer.SuspendLayout()
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiGroupBox3.SuspendLayout()
        CType(Me.uiPanelReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelReport.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiPanelManager1
        '
        Me.UiPanelManager1.ContainerControl = Me
        Me.uiPanelBottom.Id = New System.Guid("bb877043-bb79-4475-907c-362cb50fac50")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelBottom)
        Me.uiImpostazioni.Id = New System.Guid("03e206b2-134e-403e-a13f-bc62e609a3a5")
        Me.uiImpostazioni.StaticGroup = True
        Me.uiConnessioni.Id = New System.Guid("8b4b2e01-eb98-4a62-9f75-4edc13a4a5b7")
        Me.uiImpostazioni.Panels.Add(Me.uiConnessioni)
        Me.uiGenerali.Id = New System.Guid("f8ca18e4-a905-4498-8205-3652ade4782a")
        Me.uiImpostazioni.Panels.Add(Me.uiGenerali)
        Me.uiNegozio.Id = New System.Guid("a28dacf0-623b-4c42-941f-9a8358be2d36")
        Me.uiImpostazioni.Panels.Add(Me.uiNegozio)
        Me.UiPanelManager1.Panels.Add(Me.uiImpostazioni)
        Me.UiPanelManager1.BeginPanelInfo()
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("bb877043-bb79-4475-907c-362cb50fac50"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, New System.Drawing.Size(788, 46), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("03e206b2-134e-403e-a13f-bc62e609a3a5"), Janus.Windows.UI.Dock.PanelGroupStyle.Tab, Janus.Windows.UI.Dock.PanelDockStyle.Fill, True, New System.Drawing.Size(788, 524), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("8b4b2e01-eb98-4a62-9f75-4edc13a4a5b7"), New System.Guid("03e206b2-134e-403e-a13f-bc62e609a3a5"), -1, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("f8ca18e4-a905-4498-8205-3652ade4782a"), New System.Guid("03e206b2-134e-403e-a13f-bc62e609a3a5"), -1, True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("a28dacf0-623b-4c42-941f-9a8358be2d36"), New System.Guid("03e206b2-134e-403e-a13f-bc62e609a3a5"), -1, True)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("bb877043-bb79-4475-907c-362cb50fac50"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("aedf51ca-31a7-44ec-8e83-dcd50c2a60d6"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("03e206b2-134e-403e-a13f-bc62e609a3a5"), Janus.Windows.UI.Dock.PanelGroupStyle.Tab, True, New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("8b4b2e01-eb98-4a62-9f75-4edc13a4a5b7"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("f8ca18e4-a905-4498-8205-3652ade4782a"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("a28dacf0-623b-4c42-941f-9a8358be2d36"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("620f9398-999d-4c55-bd75-516069ed3d28"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("bc2d3574-4503-4aa3-86d8-f60ed4526926"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("998ec545-0176-45c0-a2a8-61118154e39a"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("75724db5-7de7-46df-9f9c-abe3bc9f4900"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("32d9f142-f3c4-4013-a33e-c9fb18488c9e"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("9763b93b-2f3d-420f-a3c6-23f9a4445b4a"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("bdb8ebb4-0d2c-4be4-8c9a-9e04ba989b88"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("7d3f16ee-4d8d-4f7c-bb84-d2b197c4d644"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("5675f180-6982-45ed-b769-39c9bb3947b2"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.EndPanelInfo()
        '
        'uiPanelBottom
        '
        Me.uiPanelBottom.AllowResize = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelBottom.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelBottom.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.Flat
        Me.uiPanelBottom.InnerContainer = Me.uiPanelBottomContainer
        Me.uiPanelBottom.Location = New System.Drawing.Point(3, 527)
        Me.uiPanelBottom.Name = "uiPanelBottom"
        Me.uiPanelBottom.Size = New System.Drawing.Size(788, 46)
        Me.uiPanelBottom.TabIndex = 4
        Me.uiPanelBottom.Text = "Bottom"
        '
        'uiPanelBottomContainer
        '
        Me.uiPanelBottomContainer.Controls.Add(Me.UiButtonAnnulla)
        Me.uiPanelBottomContainer.Controls.Add(Me.UiConferma)
        Me.uiPanelBottomContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.uiPanelBottomContainer.Location = New System.Drawing.Point(1, 5)
        Me.uiPanelBottomContainer.Name = "uiPanelBottomContainer"
        Me.uiPanelBottomContainer.Size = New System.Drawing.Size(786, 40)
        Me.uiPanelBottomContainer.TabIndex = 0
        '
        'UiButtonAnnulla
        '
        Me.UiButtonAnnulla.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiButtonAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UiButtonAnnulla.Location = New System.Drawing.Point(684, 6)
        Me.UiButtonAnnulla.Name = "UiButtonAnnulla"
        Me.UiButtonAnnulla.Size = New System.Drawing.Size(96, 29)
        Me.UiButtonAnnulla.TabIndex = 1
        Me.UiButtonAnnulla.Text = "Annulla"
        Me.UiButtonAnnulla.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'UiConferma
        '
        Me.UiConferma.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiConferma.Location = New System.Drawing.Point(582, 6)
        Me.UiConferma.Name = "UiConferma"
        Me.UiConferma.Size = New System.Drawing.Size(96, 29)
        Me.UiConferma.TabIndex = 0
        Me.UiConferma.Text = "Conferma"
        Me.UiConferma.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'uiImpostazioni
        '
        Me.uiImpostazioni.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiImpostazioni.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiImpostazioni.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiImpostazioni.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.Tab
        Me.uiImpostazioni.Location = New System.Drawing.Point(3, 3)
        Me.uiImpostazioni.Name = "uiImpostazioni"
        Me.uiImpostazioni.SelectedPanel = Me.uiGenerali
        Me.uiImpostazioni.Size = New System.Drawing.Size(788, 524)
        Me.uiImpostazioni.TabIndex = 4
        Me.uiImpostazioni.Text = "Impostazioni"
        '
        'uiConnessioni
        '
        Me.uiConnessioni.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiConnessioni.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiConnessioni.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiConnessioni.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.Flat
        Me.uiConnessioni.InnerContainer = Me.uiConnessioniContainer
        Me.uiConnessioni.Location = New System.Drawing.Point(0, 0)
        Me.uiConnessioni.Name = "uiConnessioni"
        Me.uiConnessioni.Size = New System.Drawing.Size(788, 505)
        Me.uiConnessioni.TabIndex = 4
        Me.uiConnessioni.Text = "Connessioni"
        '
        'uiConnessioniContainer
        '
        Me.uiConnessioniContainer.Controls.Add(Me.UiGroupBox1)
        Me.uiConnessioniContainer.Location = New System.Drawing.Point(1, 1)
        Me.uiConnessioniContainer.Name = "uiConnessioniContainer"
        Me.uiConnessioniContainer.Size = New System.Drawing.Size(786, 504)
        Me.uiConnessioniContainer.TabIndex = 0
        '
        'UiGroupBox1
        '
        Me.UiGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox1.Controls.Add(Me.Label59)
        Me.UiGroupBox1.Controls.Add(Me.chkVisualizzaTempi)
        Me.UiGroupBox1.Controls.Add(Me.Label27)
        Me.UiGroupBox1.Controls.Add(Me.txtCnnPrincipale)
        Me.UiGroupBox1.Controls.Add(Me.Label1)
        Me.UiGroupBox1.Controls.Add(Me.Label29)
        Me.UiGroupBox1.Controls.Add(Me.Label28)
        Me.UiGroupBox1.Controls.Add(Me.Label3)
        Me.UiGroupBox1.Controls.Add(Me.Label26)
        Me.UiGroupBox1.Controls.Add(Me.txtCnnSysLog)
        Me.UiGroupBox1.Controls.Add(Me.chkSYSFile)
        Me.UiGroupBox1.Controls.Add(Me.Label25)
        Me.UiGroupBox1.Controls.Add(Me.Label2)
        Me.UiGroupBox1.Controls.Add(Me.chkSysSQL)
        Me.UiGroupBox1.Controls.Add(Me.txtCnnUserLog)
        Me.UiGroupBox1.Controls.Add(Me.chkSysMDB)
        Me.UiGroupBox1.Controls.Add(Me.chkUserFile)
        Me.UiGroupBox1.Controls.Add(Me.chkUserSQL)
        Me.UiGroupBox1.Controls.Add(Me.chkUserMDB)
        Me.UiGroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.UiGroupBox1.Name = "UiGroupBox1"
        Me.UiGroupBox1.Size = New System.Drawing.Size(764, 485)
        Me.UiGroupBox1.TabIndex = 53
        Me.UiGroupBox1.Text = "Connessioni"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.ForeColor = System.Drawing.Color.Gray
        Me.Label59.Location = New System.Drawing.Point(20, 430)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(244, 13)
        Me.Label59.TabIndex = 57
        Me.Label59.Text = "( Check per abilitare il file dei tempi di esecuzione)"
        '
        'chkVisualizzaTempi
        '
        Me.chkVisualizzaTempi.AutoSize = True
        Me.chkVisualizzaTempi.Location = New System.Drawing.Point(20, 410)
        Me.chkVisualizzaTempi.Name = "chkVisualizzaTempi"
        Me.chkVisualizzaTempi.Size = New System.Drawing.Size(148, 17)
        Me.chkVisualizzaTempi.TabIndex = 56
        Me.chkVisualizzaTempi.Text = "Salva tempi di esecuzione"
        Me.chkVisualizzaTempi.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Gray
        Me.Label27.Location = New System.Drawing.Point(18, 74)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(327, 13)
        Me.Label27.TabIndex = 39
        Me.Label27.Text = "( Stringa di connessione per il collegamento al database principale )"
        '
        'txtCnnPrincipale
        '
        Me.txtCnnPrincipale.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCnnPrincipale.Location = New System.Drawing.Point(20, 47)
        Me.txtCnnPrincipale.Name = "txtCnnPrincipale"
        Me.txtCnnPrincipale.Size = New System.Drawing.Size(726, 21)
        Me.txtCnnPrincipale.TabIndex = 26
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(18, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Stringa Connessione"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Gray
        Me.Label29.Location = New System.Drawing.Point(18, 197)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(255, 13)
        Me.Label29.TabIndex = 54
        Me.Label29.Text = "( Check per abilitare i log nelle possibili destinazioni )"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Gray
        Me.Label28.Location = New System.Drawing.Point(19, 383)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(255, 13)
        Me.Label28.TabIndex = 38
        Me.Label28.Text = "( Check per abilitare i log nelle possibili destinazioni )"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(19, 286)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Stringa di connessione"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Gray
        Me.Label26.Location = New System.Drawing.Point(18, 150)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(220, 13)
        Me.Label26.TabIndex = 38
        Me.Label26.Text = "( Stringa di connessione per i log di Sistema )"
        '
        'txtCnnSysLog
        '
        Me.txtCnnSysLog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCnnSysLog.Location = New System.Drawing.Point(21, 126)
        Me.txtCnnSysLog.Name = "txtCnnSysLog"
        Me.txtCnnSysLog.Size = New System.Drawing.Size(725, 21)
        Me.txtCnnSysLog.TabIndex = 27
        '
        'chkSYSFile
        '
        Me.chkSYSFile.AutoSize = True
        Me.chkSYSFile.Location = New System.Drawing.Point(159, 179)
        Me.chkSYSFile.Name = "chkSYSFile"
        Me.chkSYSFile.Size = New System.Drawing.Size(42, 17)
        Me.chkSYSFile.TabIndex = 34
        Me.chkSYSFile.Text = "File"
        Me.chkSYSFile.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Gray
        Me.Label25.Location = New System.Drawing.Point(19, 326)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(205, 13)
        Me.Label25.TabIndex = 32
        Me.Label25.Text = "( Stringa di connessione per i log Utente )"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(18, 110)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Stringa di connessione"
        '
        'chkSysSQL
        '
        Me.chkSysSQL.AutoSize = True
        Me.chkSysSQL.Location = New System.Drawing.Point(84, 177)
        Me.chkSysSQL.Name = "chkSysSQL"
        Me.chkSysSQL.Size = New System.Drawing.Size(69, 17)
        Me.chkSysSQL.TabIndex = 33
        Me.chkSysSQL.Text = "SQL2005"
        Me.chkSysSQL.UseVisualStyleBackColor = True
        '
        'txtCnnUserLog
        '
        Me.txtCnnUserLog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCnnUserLog.Location = New System.Drawing.Point(22, 302)
        Me.txtCnnUserLog.Name = "txtCnnUserLog"
        Me.txtCnnUserLog.Size = New System.Drawing.Size(724, 21)
        Me.txtCnnUserLog.TabIndex = 28
        '
        'chkSysMDB
        '
        Me.chkSysMDB.AutoSize = True
        Me.chkSysMDB.Location = New System.Drawing.Point(21, 177)
        Me.chkSysMDB.Name = "chkSysMDB"
        Me.chkSysMDB.Size = New System.Drawing.Size(59, 17)
        Me.chkSysMDB.TabIndex = 32
        Me.chkSysMDB.Text = "Access"
        Me.chkSysMDB.UseVisualStyleBackColor = True
        '
        'chkUserFile
        '
        Me.chkUserFile.AutoSize = True
        Me.chkUserFile.Location = New System.Drawing.Point(160, 363)
        Me.chkUserFile.Name = "chkUserFile"
        Me.chkUserFile.Size = New System.Drawing.Size(42, 17)
        Me.chkUserFile.TabIndex = 31
        Me.chkUserFile.Text = "File"
        Me.chkUserFile.UseVisualStyleBackColor = True
        '
        'chkUserSQL
        '
        Me.chkUserSQL.AutoSize = True
        Me.chkUserSQL.Location = New System.Drawing.Point(85, 363)
        Me.chkUserSQL.Name = "chkUserSQL"
        Me.chkUserSQL.Size = New System.Drawing.Size(69, 17)
        Me.chkUserSQL.TabIndex = 30
        Me.chkUserSQL.Text = "SQL2005"
        Me.chkUserSQL.UseVisualStyleBackColor = True
        '
        'chkUserMDB
        '
        Me.chkUserMDB.AutoSize = True
        Me.chkUserMDB.Location = New System.Drawing.Point(22, 363)
        Me.chkUserMDB.Name = "chkUserMDB"
        Me.chkUserMDB.Size = New System.Drawing.Size(59, 17)
        Me.chkUserMDB.TabIndex = 29
        Me.chkUserMDB.Text = "Access"
        Me.chkUserMDB.UseVisualStyleBackColor = True
        '
        'uiGenerali
        '
        Me.uiGenerali.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiGenerali.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiGenerali.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiGenerali.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.Flat
        Me.uiGenerali.InnerContainer = Me.uiGeneraliContainer
        Me.uiGenerali.Location = New System.Drawing.Point(0, 0)
        Me.uiGenerali.Name = "uiGenerali"
        Me.uiGenerali.Size = New System.Drawing.Size(788, 505)
        Me.uiGenerali.TabIndex = 4
        Me.uiGenerali.Text = "Generale"
        '
        'uiGeneraliContainer
        '
        Me.uiGeneraliContainer.Controls.Add(Me.UiGroupBox2)
        Me.uiGeneraliContainer.Location = New System.Drawing.Point(1, 1)
        Me.uiGeneraliContainer.Name = "uiGeneraliContainer"
        Me.uiGeneraliContainer.Size = New System.Drawing.Size(786, 504)
        Me.uiGeneraliContainer.TabIndex = 0
        '
        'UiGroupBox2
        '
        Me.UiGroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox2.Controls.Add(Me.Label6)
        Me.UiGroupBox2.Controls.Add(Me.Label4)
        Me.UiGroupBox2.Controls.Add(Me.txtPercentualeSconto)
        Me.UiGroupBox2.Controls.Add(Me.cmbModalita)
        Me.UiGroupBox2.Controls.Add(Me.Label89)
        Me.UiGroupBox2.Controls.Add(Me.txtGiorniSyncCS)
        Me.UiGroupBox2.Controls.Add(Me.Label90)
        Me.UiGroupBox2.Controls.Add(Me.Label40)
        Me.UiGroupBox2.Controls.Add(Me.Label39)
        Me.UiGroupBox2.Controls.Add(Me.txtFTPPath)
        Me.UiGroupBox2.Controls.Add(Me.txtFTPPassword)
        Me.UiGroupBox2.Controls.Add(Me.Label13)
        Me.UiGroupBox2.Controls.Add(Me.Label8)
        Me.UiGroupBox2.Controls.Add(Me.Label31)
        Me.UiGroupBox2.Controls.Add(Me.Label16)
        Me.UiGroupBox2.Controls.Add(Me.Label7)
        Me.UiGroupBox2.Controls.Add(Me.txtFilesSRCPath)
        Me.UiGroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.UiGroupBox2.Name = "UiGroupBox2"
        Me.UiGroupBox2.Size = New System.Drawing.Size(770, 485)
        Me.UiGroupBox2.TabIndex = 54
        Me.UiGroupBox2.Text = "Generali"
        '
        'cmbModalita
        '
        Me.cmbModalita.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbModalita.DropListFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbModalita.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.IsSeparator = False
        UiComboBoxItem1.Text = "SERVER"
        UiComboBoxItem1.Value = "SERVER"
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.IsSeparator = False
        UiComboBoxItem2.Text = "CLIENT"
        UiComboBoxItem2.Value = "CLIENT"
        Me.cmbModalita.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2})
        Me.cmbModalita.Location = New System.Drawing.Point(28, 29)
        Me.cmbModalita.Name = "cmbModalita"
        Me.cmbModalita.Size = New System.Drawing.Size(325, 21)
        Me.cmbModalita.TabIndex = 96
        '
        'Label89
        '
        Me.Label89.ForeColor = System.Drawing.Color.Gray
        Me.Label89.Location = New System.Drawing.Point(408, 214)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(293, 20)
        Me.Label89.TabIndex = 83
        Me.Label89.Text = "( Invia al client solo i dati modificati negli ultimi gg. impostati  )"
        '
        'txtGiorniSyncCS
        '
        Me.txtGiorniSyncCS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGiorniSyncCS.Location = New System.Drawing.Point(411, 189)
        Me.txtGiorniSyncCS.Name = "txtGiorniSyncCS"
        Me.txtGiorniSyncCS.Size = New System.Drawing.Size(304, 21)
        Me.txtGiorniSyncCS.TabIndex = 82
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.BackColor = System.Drawing.Color.Transparent
        Me.Label90.Location = New System.Drawing.Point(408, 173)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(140, 13)
        Me.Label90.TabIndex = 81
        Me.Label90.Text = "Intervallo di invio dati in gg."
        '
        'Label40
        '
        Me.Label40.ForeColor = System.Drawing.Color.Gray
        Me.Label40.Location = New System.Drawing.Point(407, 137)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(212, 20)
        Me.Label40.TabIndex = 79
        Me.Label40.Text = "( Password del server FTP  )"
        '
        'Label39
        '
        Me.Label39.ForeColor = System.Drawing.Color.Gray
        Me.Label39.Location = New System.Drawing.Point(408, 54)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(268, 20)
        Me.Label39.TabIndex = 78
        Me.Label39.Text = "( Percorso di destinazione del server FTP  )"
        '
        'txtFTPPath
        '
        Me.txtFTPPath.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFTPPath.Location = New System.Drawing.Point(411, 29)
        Me.txtFTPPath.Name = "txtFTPPath"
        Me.txtFTPPath.Size = New System.Drawing.Size(304, 21)
        Me.txtFTPPath.TabIndex = 32
        '
        'txtFTPPassword
        '
        Me.txtFTPPassword.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFTPPassword.Location = New System.Drawing.Point(410, 112)
        Me.txtFTPPassword.Name = "txtFTPPassword"
        Me.txtFTPPassword.Size = New System.Drawing.Size(304, 21)
        Me.txtFTPPassword.TabIndex = 31
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(407, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 13)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "FTP Password"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(408, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "FTP Path"
        '
        'Label31
        '
        Me.Label31.ForeColor = System.Drawing.Color.Gray
        Me.Label31.Location = New System.Drawing.Point(26, 53)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(284, 38)
        Me.Label31.TabIndex = 56
        Me.Label31.Text = "( Modalita di configurazione dell'applicazione: SERVER/CLIENT)"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(25, 13)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(109, 13)
        Me.Label16.TabIndex = 15
        Me.Label16.Text = "Modalità Applicazione"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(26, 174)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(123, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Percorso cartella Utente"
        '
        'txtFilesSRCPath
        '
        Me.txtFilesSRCPath.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilesSRCPath.Location = New System.Drawing.Point(28, 190)
        Me.txtFilesSRCPath.Name = "txtFilesSRCPath"
        Me.txtFilesSRCPath.Size = New System.Drawing.Size(325, 21)
        Me.txtFilesSRCPath.TabIndex = 33
        '
        'uiNegozio
        '
        Me.uiNegozio.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiNegozio.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.Flat
        Me.uiNegozio.InnerContainer = Me.uiCassaContainer
        Me.uiNegozio.Location = New System.Drawing.Point(0, 0)
        Me.uiNegozio.Name = "uiNegozio"
        Me.uiNegozio.Size = New System.Drawing.Size(788, 505)
        Me.uiNegozio.TabIndex = 4
        Me.uiNegozio.Text = "Negozio"
        '
        'uiCassaContainer
        '
        Me.uiCassaContainer.Controls.Add(Me.UiGroupBox3)
        Me.uiCassaContainer.Location = New System.Drawing.Point(1, 1)
        Me.uiCassaContainer.Name = "uiCassaContainer"
        Me.uiCassaContainer.Size = New System.Drawing.Size(786, 504)
        Me.uiCassaContainer.TabIndex = 0
        '
        'UiGroupBox3
        '
        Me.UiGroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiGroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.UiGroupBox3.Controls.Add(Me.Label57)
        Me.UiGroupBox3.Controls.Add(Me.Label56)
        Me.UiGroupBox3.Controls.Add(Me.txtIDProcesso)
        Me.UiGroupBox3.Controls.Add(Me.Label24)
        Me.UiGroupBox3.Controls.Add(Me.txtIDNegozio)
        Me.UiGroupBox3.Controls.Add(Me.Label5)
        Me.UiGroupBox3.Location = New System.Drawing.Point(8, 8)
        Me.UiGroupBox3.Name = "UiGroupBox3"
        Me.UiGroupBox3.Size = New System.Drawing.Size(764, 485)
        Me.UiGroupBox3.TabIndex = 72
        Me.UiGroupBox3.Text = "Negozi_1"
        '
        'Label57
        '
        Me.Label57.ForeColor = System.Drawing.Color.Gray
        Me.Label57.Location = New System.Drawing.Point(59, 156)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(214, 36)
        Me.Label57.TabIndex = 113
        Me.Label57.Text = "( Setta un ID per il processo che permette di filtrare i log dell'utente. )"
        '
        'Label56
        '
        Me.Label56.ForeColor = System.Drawing.Color.Gray
        Me.Label56.Location = New System.Drawing.Point(59, 89)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(189, 21)
        Me.Label56.TabIndex = 112
        Me.Label56.Text = "( Codice del negozio  )"
        '
        'txtIDProcesso
        '
        Me.txtIDProcesso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIDProcesso.Location = New System.Drawing.Point(62, 132)
        Me.txtIDProcesso.Name = "txtIDProcesso"
        Me.txtIDProcesso.Size = New System.Drawing.Size(211, 21)
        Me.txtIDProcesso.TabIndex = 92
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(62, 115)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(61, 13)
        Me.Label24.TabIndex = 91
        Me.Label24.Text = "IDProcesso"
        '
        'txtIDNegozio
        '
        Me.txtIDNegozio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIDNegozio.Location = New System.Drawing.Point(62, 65)
        Me.txtIDNegozio.Name = "txtIDNegozio"
        Me.txtIDNegozio.Size = New System.Drawing.Size(211, 21)
        Me.txtIDNegozio.TabIndex = 65
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(62, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "IDNegozio"
        '
        'Label125
        '
        Me.Label125.BackColor = System.Drawing.Color.Transparent
        Me.Label125.ForeColor = System.Drawing.Color.Gray
        Me.Label125.Location = New System.Drawing.Point(416, 37)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(244, 17)
        Me.Label125.TabIndex = 105
        Me.Label125.Text = "( visualizza i tasti per la creazione di PL e Ordini )"
        '
        'fileDatabase
        '
        Me.fileDatabase.DefaultExt = "*.mdb"
        Me.fileDatabase.FileName = "(Database)"
        Me.fileDatabase.Title = "Apri file di Database"
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.ForeColor = System.Drawing.Color.Gray
        Me.Label62.Location = New System.Drawing.Point(60, 380)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(290, 20)
        Me.Label62.TabIndex = 132
        Me.Label62.Text = "( Abilita/Disabilita il blocco del prezzo da parte del client )"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Location = New System.Drawing.Point(60, 400)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(208, 13)
        Me.Label63.TabIndex = 134
        Me.Label63.Text = "Soglia per cui segnalare un prezzo diverso"
        '
        'Label64
        '
        Me.Label64.ForeColor = System.Drawing.Color.Gray
        Me.Label64.Location = New System.Drawing.Point(60, 450)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(189, 33)
        Me.Label64.TabIndex = 136
        Me.Label64.Text = "( Tentativi di lettura BarCode prima di proporre la maschera di inserimento artic" & _
            "olo )"
        '
        'chkSogliaBloccoClient
        '
        Me.chkSogliaBloccoClient.AutoSize = True
        Me.chkSogliaBloccoClient.BackColor = System.Drawing.Color.Transparent
        Me.chkSogliaBloccoClient.Location = New System.Drawing.Point(63, 349)
        Me.chkSogliaBloccoClient.Name = "chkSogliaBloccoClient"
        Me.chkSogliaBloccoClient.Size = New System.Drawing.Size(176, 17)
        Me.chkSogliaBloccoClient.TabIndex = 133
        Me.chkSogliaBloccoClient.Text = "Permetti al client il blocco prezzi"
        Me.chkSogliaBloccoClient.UseVisualStyleBackColor = False
        '
        'uiPanelReportContainer
        '
        Me.uiPanelReportContainer.Location = New System.Drawing.Point(1, 1)
        Me.uiPanelReportContainer.Name = "uiPanelReportContainer"
        Me.uiPanelReportContainer.Size = New System.Drawing.Size(786, 504)
        Me.uiPanelReportContainer.TabIndex = 0
        '
        'uiPanelReport
        '
        Me.uiPanelReport.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelReport.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelReport.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelReport.InnerContainer = Me.uiPanelReportContainer
        Me.uiPanelReport.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelReport.Name = "uiPanelReport"
        Me.uiPanelReport.Size = New System.Drawing.Size(788, 505)
        Me.uiPanelReport.TabIndex = 4
        Me.uiPanelReport.Text = "Report"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(25, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 13)
        Me.Label4.TabIndex = 97
        Me.Label4.Text = "Percentuale di sconto"
        '
        'txtPercentualeSconto
        '
        Me.txtPercentualeSconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualeSconto.Location = New System.Drawing.Point(27, 111)
        Me.txtPercentualeSconto.Name = "txtPercentualeSconto"
        Me.txtPercentualeSconto.Size = New System.Drawing.Size(108, 21)
        Me.txtPercentualeSconto.TabIndex = 98
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(140, 115)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(18, 13)
        Me.Label6.TabIndex = 99
        Me.Label6.Text = "%"
        '
        'frmImpostazioniServer
        '
        Me.AcceptButton = Me.UiConferma
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.UiButtonAnnulla
        Me.ClientSize = New System.Drawing.Size(794, 576)
        Me.Controls.Add(Me.uiImpostazioni)
        Me.Controls.Add(Me.uiPanelBottom)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmImpostazioniServer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestione impostazioni (Utenti esperti)"
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelBottom.ResumeLayout(False)
        Me.uiPanelBottomContainer.ResumeLayout(False)
        CType(Me.uiImpostazioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiImpostazioni.ResumeLayout(False)
        CType(Me.uiConnessioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiConnessioni.ResumeLayout(False)
        Me.uiConnessioniContainer.ResumeLayout(False)
        CType(Me.UiGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox1.ResumeLayout(False)
        Me.UiGroupBox1.PerformLayout()
        CType(Me.uiGenerali, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiGenerali.ResumeLayout(False)
        Me.uiGeneraliContainer.ResumeLayout(False)
        CType(Me.UiGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox2.ResumeLayout(False)
        Me.UiGroupBox2.PerformLayout()
        CType(Me.uiNegozio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiNegozio.ResumeLayout(False)
        Me.uiCassaContainer.ResumeLayout(False)
        CType(Me.UiGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiGroupBox3.ResumeLayout(False)
        Me.UiGroupBox3.PerformLayout()
        CType(Me.uiPanelReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelReport.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
    Friend WithEvents uiPanelBottom As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelBottomContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents UiButtonAnnulla As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiConferma As Janus.Windows.EditControls.UIButton
    Friend WithEvents fileDatabase As System.Windows.Forms.OpenFileDialog
    Friend WithEvents uiImpostazioni As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents uiConnessioni As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiConnessioniContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents UiGroupBox1 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents chkSYSFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkSysSQL As System.Windows.Forms.CheckBox
    Friend WithEvents chkSysMDB As System.Windows.Forms.CheckBox
    Friend WithEvents chkUserFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkUserSQL As System.Windows.Forms.CheckBox
    Friend WithEvents chkUserMDB As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCnnPrincipale As System.Windows.Forms.TextBox
    Friend WithEvents txtCnnSysLog As System.Windows.Forms.TextBox
    Friend WithEvents txtCnnUserLog As System.Windows.Forms.TextBox
    Friend WithEvents uiNegozio As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiCassaContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiGenerali As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiGeneraliContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents UiGroupBox3 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents txtIDNegozio As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtIDProcesso As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents UiGroupBox2 As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtFilesSRCPath As System.Windows.Forms.TextBox
    Friend WithEvents txtFTPPath As System.Windows.Forms.TextBox
    Friend WithEvents txtFTPPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents chkVisualizzaTempi As System.Windows.Forms.CheckBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents chkSogliaBloccoClient As System.Windows.Forms.CheckBox
    Friend WithEvents uiPanelReportContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelReport As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents txtGiorniSyncCS As System.Windows.Forms.TextBox
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents cartellaCassa As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmbModalita As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPercentualeSconto As System.Windows.Forms.TextBox
End Class
