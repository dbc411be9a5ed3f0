''' <summary>
''' Dialog that shows a caller-set title and message; OK closes and disposes the form, so each
''' instance is used for one message.
''' </summary>
Public Class MyOwnMessageBox

    Public Sub SetTitle(ByVal title As String)
        Me.lblTitulo.Text = title
    End Sub
    Public Sub SetMessage(ByVal message As String)
        Me.txtMsg.Text = message
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.Close()
        Me.Dispose()
    End Sub

End Class
