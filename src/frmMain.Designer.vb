<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container()
        Dim JanusColorScheme1 As Janus.Windows.Common.JanusColorScheme = New Janus.Windows.Common.JanusColorScheme()
        Dim grdGriglia_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim grdBuoni_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.InsiemeBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ScontisticaDataSet = New Scontistica.ScontisticaDataSet()
        Me.FKScontoInsiemeBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.InsiemeTableAdapter = New Scontistica.ScontisticaDataSetTableAdapters.InsiemeTableAdapter()
        Me.ScontoTableAdapter = New Scontistica.ScontisticaDataSetTableAdapters.ScontoTableAdapter()
        Me.VisualStyleManager1 = New Janus.Windows.Common.VisualStyleManager(Me.components)
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.pnlMain = New Janus.Windows.UI.Dock.UIPanel()
        Me.pnlMainContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.btnImporta = New Janus.Windows.EditControls.UIButton()
        Me.btnEsporta = New Janus.Windows.EditControls.UIButton()
        Me.UiTab1 = New Janus.Windows.UI.Tab.UITab()
        Me.tabGestione = New Janus.Windows.UI.Tab.UITabPage()
        Me.btnStampa = New Janus.Windows.EditControls.UIButton()
        Me.btnCreaSconti = New Janus.Windows.EditControls.UIButton()
        Me.grdGriglia = New Janus.Windows.GridEX.GridEX()
        Me.tabScarico = New Janus.Windows.UI.Tab.UITabPage()
        Me.cmdConfermaSconto = New Janus.Windows.EditControls.UIButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblImportoMinimo = New System.Windows.Forms.Label()
        Me.lblSconto = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grdBuoni = New Janus.Windows.GridEX.GridEX()
        Me.txtNuovoSconto = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.InsiemeBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScontisticaDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FKScontoInsiemeBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.pnlMainContainer.SuspendLayout()
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.tabGestione.SuspendLayout()
        CType(Me.grdGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabScarico.SuspendLayout()
        CType(Me.grdBuoni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'InsiemeBindingSource
        '
        Me.InsiemeBindingSource.DataMember = "Insieme"
        Me.InsiemeBindingSource.DataSource = Me.ScontisticaDataSet
        '
        'ScontisticaDataSet
        '
        Me.ScontisticaDataSet.DataSetName = "ScontisticaDataSet"
        Me.ScontisticaDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'FKScontoInsiemeBindingSource
        '
        Me.FKScontoInsiemeBindingSource.DataMember = "FK_Sconto_Insieme"
        Me.FKScontoInsiemeBindingSource.DataSource = Me.InsiemeBindingSource
        '
        'InsiemeTableAdapter
        '
        Me.InsiemeTableAdapter.ClearBeforeFill = True
        '
        'ScontoTableAdapter
        '
        Me.ScontoTableAdapter.ClearBeforeFill = True
        '
        'VisualStyleManager1
        '
        JanusColorScheme1.HighlightTextColor = System.Drawing.SystemColors.HighlightText
        JanusColorScheme1.Name = "Scheme0"
        JanusColorScheme1.Office2007CustomColor = System.Drawing.Color.Empty
        JanusColorScheme1.VisualStyle = Janus.Windows.Common.VisualStyle.Office2010
        Me.VisualStyleManager1.ColorSchemes.Add(JanusColorScheme1)
        '
        'UiPanelManager1
        '
        Me.UiPanelManager1.ContainerControl = Me
        Me.UiPanelManager1.VisualStyleManager = Me.VisualStyleManager1
        Me.pnlMain.Id = New System.Guid("1dc239ca-6ed8-4e3e-87a4-296b81cc6d96")
        Me.UiPanelManager1.Panels.Add(Me.pnlMain)
        '
        'Design Time Panel Info:
        '
        Me.UiPanelManager1.BeginPanelInfo()
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("1dc239ca-6ed8-4e3e-87a4-296b81cc6d96"), Janus.Windows.UI.Dock.PanelDockStyle.Fill, New System.Drawing.Size(962, 484), True)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("1dc239ca-6ed8-4e3e-87a4-296b81cc6d96"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.EndPanelInfo()
        '
        'pnlMain
        '
        Me.pnlMain.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.pnlMain.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.UseTheme
        Me.pnlMain.InnerContainer = Me.pnlMainContainer
        Me.pnlMain.Location = New System.Drawing.Point(3, 3)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(962, 484)
        Me.pnlMain.TabIndex = 4
        '
        'pnlMainContainer
        '
        Me.pnlMainContainer.Controls.Add(Me.btnImporta)
        Me.pnlMainContainer.Controls.Add(Me.btnEsporta)
        Me.pnlMainContainer.Controls.Add(Me.UiTab1)
        Me.pnlMainContainer.Location = New System.Drawing.Point(1, 1)
        Me.pnlMainContainer.Name = "pnlMainContainer"
        Me.pnlMainContainer.Size = New System.Drawing.Size(960, 482)
        Me.pnlMainContainer.TabIndex = 0
        '
        'btnImporta
        '
        Me.btnImporta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImporta.Location = New System.Drawing.Point(801, 451)
        Me.btnImporta.Name = "btnImporta"
        Me.btnImporta.Size = New System.Drawing.Size(155, 30)
        Me.btnImporta.TabIndex = 18
        Me.btnImporta.Text = "Forza Importazione"
        Me.btnImporta.VisualStyleManager = Me.VisualStyleManager1
        '
        'btnEsporta
        '
        Me.btnEsporta.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEsporta.Location = New System.Drawing.Point(6, 451)
        Me.btnEsporta.Name = "btnEsporta"
        Me.btnEsporta.Size = New System.Drawing.Size(155, 30)
        Me.btnEsporta.TabIndex = 17
        Me.btnEsporta.Text = "Forza Esportazione"
        Me.btnEsporta.VisualStyleManager = Me.VisualStyleManager1
        '
        'UiTab1
        '
        Me.UiTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Top)), System.Windows.Forms.AnchorStyles)
        Me.UiTab1.Location = New System.Drawing.Point(-2, 3)
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.Size = New System.Drawing.Size(965, 443)
        Me.UiTab1.TabIndex = 14
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.tabGestione, Me.tabScarico})
        Me.UiTab1.VisualStyleManager = Me.VisualStyleManager1
        '
        'tabGestione
        '
        Me.tabGestione.Controls.Add(Me.btnStampa)
        Me.tabGestione.Controls.Add(Me.btnCreaSconti)
        Me.tabGestione.Controls.Add(Me.grdGriglia)
        Me.tabGestione.Location = New System.Drawing.Point(1, 21)
        Me.tabGestione.Name = "tabGestione"
        Me.tabGestione.Size = New System.Drawing.Size(963, 421)
        Me.tabGestione.TabStop = True
        Me.tabGestione.Text = "Gestione Sconti"
        '
        'btnStampa
        '
        Me.btnStampa.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStampa.Location = New System.Drawing.Point(830, 380)
        Me.btnStampa.Name = "btnStampa"
        Me.btnStampa.Size = New System.Drawing.Size(125, 30)
        Me.btnStampa.TabIndex = 11
        Me.btnStampa.Text = "Stampa"
        Me.btnStampa.VisualStyleManager = Me.VisualStyleManager1
        '
        'btnCreaSconti
        '
        Me.btnCreaSconti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCreaSconti.Location = New System.Drawing.Point(15, 380)
        Me.btnCreaSconti.Name = "btnCreaSconti"
        Me.btnCreaSconti.Size = New System.Drawing.Size(125, 30)
        Me.btnCreaSconti.TabIndex = 10
        Me.btnCreaSconti.Text = "Crea Nuovi Sconti"
        Me.btnCreaSconti.VisualStyleManager = Me.VisualStyleManager1
        '
        'grdGriglia
        '
        Me.grdGriglia.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Top)), System.Windows.Forms.AnchorStyles)
        Me.grdGriglia.DataSource = Me.InsiemeBindingSource
        grdGriglia_DesignTimeLayout.LayoutString = resources.GetString("grdGriglia_DesignTimeLayout.LayoutString")
        Me.grdGriglia.DesignTimeLayout = grdGriglia_DesignTimeLayout
        Me.grdGriglia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdGriglia.Hierarchical = True
        Me.grdGriglia.Location = New System.Drawing.Point(0, 5)
        Me.grdGriglia.Name = "grdGriglia"
        Me.grdGriglia.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.grdGriglia.Size = New System.Drawing.Size(962, 370)
        Me.grdGriglia.TabIndex = 7
        Me.grdGriglia.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.grdGriglia.VisualStyleManager = Me.VisualStyleManager1
        '
        'tabScarico
        '
        Me.tabScarico.Controls.Add(Me.cmdConfermaSconto)
        Me.tabScarico.Controls.Add(Me.Label5)
        Me.tabScarico.Controls.Add(Me.lblImportoMinimo)
        Me.tabScarico.Controls.Add(Me.lblSconto)
        Me.tabScarico.Controls.Add(Me.Label2)
        Me.tabScarico.Controls.Add(Me.grdBuoni)
        Me.tabScarico.Controls.Add(Me.txtNuovoSconto)
        Me.tabScarico.Controls.Add(Me.Label1)
        Me.tabScarico.Location = New System.Drawing.Point(1, 21)
        Me.tabScarico.Name = "tabScarico"
        Me.tabScarico.Size = New System.Drawing.Size(963, 421)
        Me.tabScarico.TabStop = True
        Me.tabScarico.Text = "Scarico Sconti"
        '
        'cmdConfermaSconto
        '
        Me.cmdConfermaSconto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdConfermaSconto.Location = New System.Drawing.Point(775, 5)
        Me.cmdConfermaSconto.Name = "cmdConfermaSconto"
        Me.cmdConfermaSconto.Size = New System.Drawing.Size(175, 25)
        Me.cmdConfermaSconto.TabIndex = 7
        Me.cmdConfermaSconto.Text = "Conferma Sconti"
        Me.cmdConfermaSconto.VisualStyleManager = Me.VisualStyleManager1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(160, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Importo Minimo"
        '
        'lblImportoMinimo
        '
        Me.lblImportoMinimo.AutoSize = True
        Me.lblImportoMinimo.BackColor = System.Drawing.Color.Transparent
        Me.lblImportoMinimo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportoMinimo.ForeColor = System.Drawing.Color.Red
        Me.lblImportoMinimo.Location = New System.Drawing.Point(245, 35)
        Me.lblImportoMinimo.Name = "lblImportoMinimo"
        Me.lblImportoMinimo.Size = New System.Drawing.Size(19, 20)
        Me.lblImportoMinimo.TabIndex = 5
        Me.lblImportoMinimo.Text = "0"
        '
        'lblSconto
        '
        Me.lblSconto.AutoSize = True
        Me.lblSconto.BackColor = System.Drawing.Color.Transparent
        Me.lblSconto.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSconto.Location = New System.Drawing.Point(90, 35)
        Me.lblSconto.Name = "lblSconto"
        Me.lblSconto.Size = New System.Drawing.Size(19, 20)
        Me.lblSconto.TabIndex = 4
        Me.lblSconto.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(10, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Valore Sconto"
        '
        'grdBuoni
        '
        Me.grdBuoni.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdBuoni.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Top)), System.Windows.Forms.AnchorStyles)
        grdBuoni_DesignTimeLayout.LayoutString = resources.GetString("grdBuoni_DesignTimeLayout.LayoutString")
        Me.grdBuoni.DesignTimeLayout = grdBuoni_DesignTimeLayout
        Me.grdBuoni.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdBuoni.Location = New System.Drawing.Point(10, 60)
        Me.grdBuoni.Name = "grdBuoni"
        Me.grdBuoni.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdBuoni.Size = New System.Drawing.Size(942, 360)
        Me.grdBuoni.TabIndex = 2
        Me.grdBuoni.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.grdBuoni.VisualStyleManager = Me.VisualStyleManager1
        '
        'txtNuovoSconto
        '
        Me.txtNuovoSconto.Location = New System.Drawing.Point(105, 10)
        Me.txtNuovoSconto.Name = "txtNuovoSconto"
        Me.txtNuovoSconto.Size = New System.Drawing.Size(150, 20)
        Me.txtNuovoSconto.TabIndex = 1
        Me.txtNuovoSconto.VisualStyleManager = Me.VisualStyleManager1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(15, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Codice Sconto"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 60000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(968, 490)
        Me.Controls.Add(Me.pnlMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.Text = "Scontistica"
        CType(Me.InsiemeBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScontisticaDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FKScontoInsiemeBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMainContainer.ResumeLayout(False)
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.tabGestione.ResumeLayout(False)
        CType(Me.grdGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabScarico.ResumeLayout(False)
        Me.tabScarico.PerformLayout()
        CType(Me.grdBuoni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents InsiemeBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ScontisticaDataSet As Scontistica.ScontisticaDataSet
    Friend WithEvents InsiemeTableAdapter As Scontistica.ScontisticaDataSetTableAdapters.InsiemeTableAdapter
    Friend WithEvents FKScontoInsiemeBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ScontoTableAdapter As Scontistica.ScontisticaDataSetTableAdapters.ScontoTableAdapter
    Friend WithEvents VisualStyleManager1 As Janus.Windows.Common.VisualStyleManager
    Friend WithEvents UiPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
    Friend WithEvents pnlMain As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents pnlMainContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents btnImporta As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnEsporta As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiTab1 As Janus.Windows.UI.Tab.UITab
    Friend WithEvents tabGestione As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents btnStampa As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnCreaSconti As Janus.Windows.EditControls.UIButton
    Friend WithEvents grdGriglia As Janus.Windows.GridEX.GridEX
    Friend WithEvents tabScarico As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents cmdConfermaSconto As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblImportoMinimo As System.Windows.Forms.Label
    Friend WithEvents lblSconto As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grdBuoni As Janus.Windows.GridEX.GridEX
    Friend WithEvents txtNuovoSconto As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
