' Shows a message in a popup label form that closes itself when the label is clicked or, given a
' lifetime, when a Timer's Tick fires. SetMessage starts that timer, and CloseMe unhooks and
' disposes it before closing and disposing the form.
Imports Gizmox.WebGUI.Forms

Partial Public Class JLegenda

    Private Sub CloseMe(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not timer Is Nothing Then
            RemoveHandler timer.Tick, AddressOf CloseMe
            timer.Enabled = False
            timer.Stop()
            timer.Dispose()
            timer = Nothing
        End If

        Me.Close()
        Me.Dispose()
    End Sub

    Public Enum Time As Integer
        None = 0
        [Short] = 2000
        [Long] = 5000
    End Enum

    Private timer As Timer


    Public Sub SetMessage(ByVal message As String, ByVal lifeTime As Time)
        SetMessage(message)

        ' Time.None starts no timer, so the popup stays until its label is clicked; Short gives
        ' the timer a 2000 ms Interval.
        If lifeTime = Time.None Then
            Return
        End If
        timer = New Timer()
        AddHandler timer.Tick, AddressOf CloseMe
        timer.Interval = lifeTime
        timer.Enabled = True
        timer.Start()

    End Sub

    Private Sub SetMessage(ByVal message As String)
        lblLegenda.Text = message
    End Sub

    Private Sub lblLegenda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLegenda.Click
        CloseMe(Nothing, Nothing)
    End Sub

End Class
