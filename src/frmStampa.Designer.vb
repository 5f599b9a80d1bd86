<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStampa
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlPagine = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'pnlPagine
        '
        Me.pnlPagine.AutoScroll = True
        Me.pnlPagine.BackColor = System.Drawing.Color.Gray
        Me.pnlPagine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPagine.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.pnlPagine.Location = New System.Drawing.Point(0, 0)
        Me.pnlPagine.Name = "pnlPagine"
        Me.pnlPagine.Size = New System.Drawing.Size(880, 700)
        Me.pnlPagine.TabIndex = 0
        Me.pnlPagine.WrapContents = False
        '
        'frmStampa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(880, 700)
        Me.Controls.Add(Me.pnlPagine)
        Me.Name = "frmStampa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Stampa Sconti"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlPagine As System.Windows.Forms.FlowLayoutPanel
End Class
