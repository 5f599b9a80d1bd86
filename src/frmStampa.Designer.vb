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
        Me.docStampa = New System.Drawing.Printing.PrintDocument()
        Me.ppcAnteprima = New System.Windows.Forms.PrintPreviewControl()
        Me.SuspendLayout()
        '
        'docStampa
        '
        Me.docStampa.DocumentName = "Sconti"
        '
        'ppcAnteprima
        '
        Me.ppcAnteprima.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ppcAnteprima.Location = New System.Drawing.Point(0, 0)
        Me.ppcAnteprima.Name = "ppcAnteprima"
        Me.ppcAnteprima.Size = New System.Drawing.Size(800, 600)
        Me.ppcAnteprima.TabIndex = 0
        Me.ppcAnteprima.Zoom = 0.75R
        '
        'frmStampa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.ppcAnteprima)
        Me.Name = "frmStampa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Stampa Sconti"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents docStampa As System.Drawing.Printing.PrintDocument
    Friend WithEvents ppcAnteprima As System.Windows.Forms.PrintPreviewControl
End Class
