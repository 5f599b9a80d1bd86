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
        Me.ppcAnteprima = New System.Windows.Forms.PrintPreviewControl()
        Me.pdDocumento = New System.Drawing.Printing.PrintDocument()
        Me.btnStampa = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ppcAnteprima
        '
        Me.ppcAnteprima.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ppcAnteprima.Document = Me.pdDocumento
        Me.ppcAnteprima.Location = New System.Drawing.Point(0, 30)
        Me.ppcAnteprima.Name = "ppcAnteprima"
        Me.ppcAnteprima.Size = New System.Drawing.Size(880, 670)
        Me.ppcAnteprima.TabIndex = 1
        '
        'pdDocumento
        '
        Me.pdDocumento.DocumentName = "Sconti"
        '
        'btnStampa
        '
        Me.btnStampa.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnStampa.Location = New System.Drawing.Point(0, 0)
        Me.btnStampa.Name = "btnStampa"
        Me.btnStampa.Size = New System.Drawing.Size(880, 30)
        Me.btnStampa.TabIndex = 0
        Me.btnStampa.Text = "Stampa"
        Me.btnStampa.UseVisualStyleBackColor = True
        '
        'frmStampa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(880, 700)
        Me.Controls.Add(Me.ppcAnteprima)
        Me.Controls.Add(Me.btnStampa)
        Me.Name = "frmStampa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Stampa Sconti"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ppcAnteprima As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents pdDocumento As System.Drawing.Printing.PrintDocument
    Friend WithEvents btnStampa As System.Windows.Forms.Button
End Class
