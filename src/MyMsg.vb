' Shows user messages in three forms: a modal window box (W), a popup label built on JLegenda (L)
' and a yes/no dialog (YN). Each group's overloads fill in the defaults (the title "AVISO", a 320
' by 205 size, no callback, no close button) and hand off to one full overload that builds and
' shows the form. MyWarnings keeps its message texts in Description attributes that GetDescription
' reads. The YN overloads taking Action(Of Object) keep their callbacks and arguments in Shared
' fields that each such call overwrites and that the button handlers read at click time.
Imports Agenda.JLegenda
Imports MilaLia.Core.Extensions

''' <summary>
''' Apenas serve para mostrar mensgens em Webs.
''' </summary>
''' <remarks>
''' Agora é standard!
''' </remarks>
Class MyMsg

    ''' <summary>
    ''' Each member's text comes from its Description attribute through GetDescription;
    ''' ForamImportadosXRegistosComSucesso holds a {0} placeholder and so belongs with the
    ''' ParamArray overload of W.
    ''' </summary>
    Friend Enum MyWarnings
        <ComponentModel.Description("Não selecionou a turma.")> NaoSelecionouATurma
        <ComponentModel.Description("Não selecionou o(a) aluno(a).")> NaoSelecionouOAluno
        <ComponentModel.Description("Não existem registos para imprimir.")> NaoExistemRegistosParaImprimir
        <ComponentModel.Description("Dados gravados com sucesso.")> DadosGravadosComSucesso
        <ComponentModel.Description("Foram importados {0} registo(s) com sucesso.")> ForamImportadosXRegistosComSucesso
        <ComponentModel.Description("Ainda não existe informação sobre o estágio deste(a) aluno(a).")> FaltaDeInformacaoSobreEstagioDoAluno
        <ComponentModel.Description("Aplicar alterações em todas as turmas do mesmo nível?")> AplicarAlteracoesTurmasMesmoNivel
        <ComponentModel.Description("Não selecionou o(a) docente.")> NaoSelecionouODocente
        <ComponentModel.Description("Não selecionou a empresa.")> NaoSelecionouAEmpresa
        <ComponentModel.Description("Não selecionou a disciplina.")> NaoSelecionouADisciplina
    End Enum

    ''' <summary>
    ''' Size used by each W and YN overload that takes no width and height.
    ''' </summary>
    Private Const W_WIDTH As Integer = 320
    Private Const W_HEIGHT As Integer = 205

#Region "Window Message Box"
    Friend Shared Sub W(ByVal body As String, ByVal subject As String)
        W(body, subject, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub W(ByVal body As String, ByVal closed As System.Action)
        W(body, "AVISO", closed, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub W(ByVal body As String)
        W(body, "AVISO", Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub W(ByVal body As String, ByVal width As Integer, ByVal height As Integer)
        W(body, "AVISO", Nothing, width, height)
    End Sub

    Friend Shared Sub W(ByVal body As MyWarnings)
        W(body.GetDescription(), "AVISO", Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    ''' <summary>
    ''' With args {"12"}, the ForamImportados member yields "Foram importados 12 registo(s) com
    ''' sucesso."; String.Format throws a FormatException if the text has more placeholders than
    ''' args supplies.
    ''' </summary>
    Friend Shared Sub W(ByVal body As MyWarnings, ByVal ParamArray args As String())
        W(String.Format(body.GetDescription(), args), "AVISO", Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    ''' <summary>
    ''' The lines are joined with the separator, so {"a", "b"} with the default vbNewLine shows a
    ''' and b on two lines, and an empty sequence shows an empty body.
    ''' </summary>
    Friend Shared Sub W(ByVal body As IEnumerable(Of String), Optional separator As String = vbNewLine)
        W(String.Join(separator, body), "AVISO", Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub W(ByVal body As String, ByVal subject As String, ByVal closed As Action)
        W(body, subject, closed, W_WIDTH, W_HEIGHT)
    End Sub

    ''' <summary>
    ''' Every other W overload ends here. The closed callback is hooked to FormClosed before
    ''' ShowDialog, so it runs however the box is closed. The lambda drops the sender and
    ''' arguments of FormClosed, which a System.Action cannot take. OK, the box's only way out,
    ''' also disposes it.
    ''' </summary>
    Friend Shared Sub W(ByVal body As String, ByVal subject As String, ByVal closed As Action, ByVal width As Integer, ByVal height As Integer)
        Dim m As New MyOwnMessageBox
        m.SetMessage(body)
        m.SetTitle(subject)
        m.Height = height
        m.Width = width
        If closed IsNot Nothing Then
            AddHandler m.FormClosed, Sub()
                                         closed()
                                     End Sub
        End If
        m.ShowDialog()
    End Sub
#End Region

#Region "Label Acima"
    ''' <summary>
    ''' With Time.None, JLegenda starts no timer, so the popup stays until its label is clicked.
    ''' </summary>
    Friend Shared Sub L(ByVal body As String)
        L(body, Nothing, Time.None)
    End Sub

    ''' <summary>
    ''' Time.Short closes the popup after 2000 ms and Time.Long after 5000 ms, the Interval JLegenda
    ''' gives its timer.
    ''' </summary>
    Friend Shared Sub L(ByVal body As String, ByVal lifeTime As Time)
        L(body, Nothing, lifeTime)
    End Sub

    Friend Shared Sub L(ByVal body As IEnumerable(Of String), Optional separator As String = vbNewLine)
        L(String.Join(separator, body), Nothing, Time.None)
    End Sub

    Friend Shared Sub L(ByVal body As IEnumerable(Of String), ByVal closed As System.Action, Optional separator As String = vbNewLine)
        L(String.Join(separator, body), closed, Time.None)
    End Sub

    Friend Shared Sub L(ByVal body As String, ByVal closed As System.Action, ByVal lifeTime As Time)
        ' The FormClosed handler is attached before SetMessage and ShowPopup, so closed runs when
        ' JLegenda's CloseMe closes the form after its timer or a label click; the Using block
        ' disposes jL when this method leaves it.
        Using jL As New JLegenda
            If closed IsNot Nothing Then
                AddHandler jL.FormClosed, Sub()
                                              closed()
                                          End Sub
            End If

            jL.SetMessage(body, lifeTime)
            jL.ShowPopup()
        End Using
    End Sub
#End Region

#Region "YES or NO"

    ''' <summary>
    ''' Overloads without showCloseButton pass False, and those without subject pass "AVISO".
    ''' </summary>
    Friend Shared Sub YN(ByVal body As String, ByVal showCloseButton As Boolean, ByVal yes As System.Action, ByVal no As System.Action)
        YN(body, "AVISO", showCloseButton, yes, no, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal subject As String, ByVal showCloseButton As Boolean, ByVal yes As System.Action)
        YN(body, subject, showCloseButton, yes, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal showCloseButton As Boolean, ByVal yes As System.Action)
        YN(body, "AVISO", showCloseButton, yes, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal subject As String, ByVal yes As System.Action)
        YN(body, subject, False, yes, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal subject As String, ByVal yes As System.Action, ByVal no As System.Action)
        YN(body, subject, False, yes, no, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal subject As String, ByVal yes As System.Action, ByVal no As System.Action, ByVal width As Integer, ByVal height As Integer)
        YN(body, subject, False, yes, no, width, height)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal yes As System.Action, ByVal no As System.Action)
        YN(body, "AVISO", False, yes, no, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal yes As System.Action)
        YN(body, "AVISO", False, yes, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal yes As System.Action, ByVal width As Integer, ByVal height As Integer)
        YN(body, "AVISO", False, yes, Nothing, width, height)
    End Sub

    Friend Shared Sub YN(ByVal body As MyWarnings, ByVal yes As System.Action)
        YN(body.GetDescription(), "AVISO", False, yes, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal subject As String, ByVal showCloseButton As Boolean, ByVal yes As System.Action, ByVal no As System.Action)
        YN(body, subject, showCloseButton, yes, no, W_WIDTH, W_HEIGHT)
    End Sub

    ''' <summary>
    ''' Each callback is attached only when given, so a button with no callback runs nothing from
    ''' here; VB's relaxed delegate conversion lets the parameterless Invoke of a System.Action
    ''' serve as the handler and ignore whatever the event passes.
    ''' </summary>
    Friend Shared Sub YN(ByVal body As String, ByVal subject As String, ByVal showCloseButton As Boolean, ByVal yes As System.Action, ByVal no As System.Action, ByVal width As Integer, ByVal height As Integer)
        Dim m As New MyYesOrNoMessageBox
        m._ConteudoMensagem = body
        m._TituloMensagem = subject
        m._MostraBotaoFechar = showCloseButton

        m.Width = width
        m.Height = height

        If yes IsNot Nothing Then
            AddHandler m.BotaoSimClicked, AddressOf yes.Invoke
        End If

        If no IsNot Nothing Then
            AddHandler m.BotaoNaoClicked, AddressOf no.Invoke
        End If

        ' The handlers stay attached to this box only, so each YN call here keeps its own yes and
        ' no, unlike the Action(Of Object) overloads below.
        m.ShowDialog()
    End Sub

    ''' <summary>
    ''' These hold the callbacks and arguments of the most recent Action(Of Object) YN call;
    ''' InvokeYesMethod and InvokeNoMethod read them when a button is clicked, not when the box was
    ''' created, so they run whatever was stored last.
    ''' </summary>
    Private Shared _yes As System.Action(Of Object)
    Private Shared _no As System.Action(Of Object)
    Private Shared _yes_param As Object
    Private Shared _no_param As Object

    Friend Shared Sub YN(ByVal body As String, ByVal showCloseButton As Boolean, ByVal yes As System.Action(Of Object), ByVal yes_param As Object, ByVal no As System.Action(Of Object), ByVal no_param As Object)
        YN(body, "AVISO", showCloseButton, yes, yes_param, no, no_param, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal subject As String, ByVal showCloseButton As Boolean, ByVal yes As System.Action(Of Object), ByVal yes_param As Object)
        YN(body, subject, showCloseButton, yes, yes_param, Nothing, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal showCloseButton As Boolean, ByVal yes As System.Action(Of Object), ByVal yes_param As Object)
        YN(body, "AVISO", showCloseButton, yes, yes_param, Nothing, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal subject As String, ByVal yes As System.Action(Of Object), ByVal yes_param As Object)
        YN(body, subject, False, yes, yes_param, Nothing, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal yes As System.Action(Of Object), ByVal yes_param As Object, ByVal no As System.Action(Of Object), ByVal no_param As Object)
        YN(body, "AVISO", False, yes, yes_param, no, no_param, W_WIDTH, W_HEIGHT)
    End Sub

    ''' <summary>
    ''' No argument is given for no, so the no callback receives Nothing.
    ''' </summary>
    Friend Shared Sub YN(ByVal body As String, ByVal yes As System.Action(Of Object), ByVal yes_param As Object, ByVal no As System.Action(Of Object))
        YN(body, "AVISO", False, yes, yes_param, no, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal yes As System.Action(Of Object), ByVal yes_param As Object)
        YN(body, "AVISO", False, yes, yes_param, Nothing, Nothing, W_WIDTH, W_HEIGHT)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal yes As System.Action(Of Object), ByVal yes_param As Object, ByVal width As Integer, ByVal height As Integer)
        YN(body, "AVISO", False, yes, yes_param, Nothing, Nothing, width, height)
    End Sub

    Friend Shared Sub YN(ByVal body As String, ByVal subject As String, ByVal showCloseButton As Boolean, ByVal yes As System.Action(Of Object), ByVal yes_param As Object, ByVal no As System.Action(Of Object), ByVal no_param As Object, ByVal width As Integer, ByVal height As Integer)
        ' The fields are filled before ShowDialog so they hold this call's values by the time a
        ' button handler reads them.
        _yes = yes
        _no = no
        _yes_param = yes_param
        _no_param = no_param
        Dim m As New MyYesOrNoMessageBox
        m._ConteudoMensagem = body
        m._TituloMensagem = subject
        m._MostraBotaoFechar = showCloseButton

        m.Width = width
        m.Height = height

        ' InvokeYesMethod and InvokeNoMethod take no parameters, so they match the button events
        ' through relaxed delegate conversion and fetch the argument from the Shared fields
        ' instead.
        If yes IsNot Nothing Then
            AddHandler m.BotaoSimClicked, AddressOf InvokeYesMethod
        End If

        If no IsNot Nothing Then
            AddHandler m.BotaoNaoClicked, AddressOf InvokeNoMethod
        End If

        m.ShowDialog()
    End Sub

    ''' <summary>
    ''' Calls the stored callback with the stored argument, so a call with yes_param 42 ends in
    ''' _yes(42) when the yes button is clicked.
    ''' </summary>
    Private Shared Sub InvokeYesMethod()
        _yes.Invoke(_yes_param)
    End Sub

    ''' <summary>
    ''' Mirrors InvokeYesMethod for the no button, passing _no_param, which is Nothing when the
    ''' chosen overload takes no no_param.
    ''' </summary>
    Private Shared Sub InvokeNoMethod()
        _no.Invoke(_no_param)
    End Sub
#End Region

End Class
