''' <summary>
''' Modal message window of the program: the text, the title when one is given, and an OK button.
''' </summary>
Public Class frmMsgBox

    Public Enum tipoFinestra
        Ok
    End Enum

    Public Enum defaultposition
        Si
    End Enum

    Public Shared Sub MostraMessaggio(ByVal Messaggio As String, ByVal Tipo As tipoFinestra, ByVal PosizioneDefault As defaultposition, Optional ByVal Titolo As String = Nothing, Optional ByVal Proprietario As IWin32Window = Nothing)
        Using frm As New frmMsgBox
            frm.lblMessaggio.Text = Messaggio
            If Titolo IsNot Nothing Then frm.Text = Titolo
            frm.ShowDialog(Proprietario)
        End Using
    End Sub

End Class
