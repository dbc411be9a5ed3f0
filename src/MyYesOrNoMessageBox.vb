''' <summary>
''' Yes/no dialog whose title, text and close-button visibility are set through write-only
''' properties hidden from the designer's property grid. Subscribers listen to BotaoSimClicked or
''' BotaoNaoClicked. Each answer button closes and disposes the form, raises its event, then
''' detaches every subscriber from both events. The close button does the same but raises neither
''' event, so listeners get no answer.
''' </summary>
Public Class MyYesOrNoMessageBox

#Region "Propriedades"
    <System.ComponentModel.Browsable(False)> _
    Public WriteOnly Property _TituloMensagem() As String
        Set(ByVal value As String)
            ' The title always shows in upper case, whatever casing the caller passes.
            LblMessageBoxTitle.Text = value.ToUpper
        End Set

    End Property

    <System.ComponentModel.Browsable(False)> _
    Public WriteOnly Property _ConteudoMensagem() As String
        Set(ByVal value As String)
            txtMsg.Text = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public WriteOnly Property _MostraBotaoFechar() As Boolean
        Set(ByVal value As Boolean)
            btFechar.Visible = value
        End Set
    End Property
#End Region
#Region "Delegates"
    Public Event BotaoNaoClicked()
    Public Event BotaoSimClicked()
#End Region

#Region "Eventos"
    Private Sub BtNao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNao.Click
        Me.Close()
        Me.Dispose()
        ' Handlers run after Dispose, so they should read nothing from this form's controls.
        RaiseEvent BotaoNaoClicked()
        DisposeHandlers()
    End Sub
    Private Sub BtSim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSim.Click
        Me.Close()
        Me.Dispose()
        RaiseEvent BotaoSimClicked()
        DisposeHandlers()
    End Sub

    Private Sub btFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFechar.Click
        Me.Close()
        Me.Dispose()
        DisposeHandlers()
    End Sub

#End Region

    Private Sub DisposeHandlers()
        ' BotaoNaoClickedEvent is the backing delegate VB declares for the event; it is Nothing
        ' when no one subscribed, hence the check before walking its invocation list.
        If BotaoNaoClickedEvent IsNot Nothing Then
            For Each d As [Delegate] In BotaoNaoClickedEvent.GetInvocationList
                ' GetInvocationList yields plain Delegate items, so each is cast back to the
                ' event's handler type before RemoveHandler accepts it.
                RemoveHandler BotaoNaoClicked, CType(d, BotaoNaoClickedEventHandler)
            Next
        End If
        If BotaoSimClickedEvent IsNot Nothing Then
            For Each d As [Delegate] In BotaoSimClickedEvent.GetInvocationList
                RemoveHandler BotaoSimClicked, CType(d, BotaoSimClickedEventHandler)
            Next
        End If

    End Sub
End Class
