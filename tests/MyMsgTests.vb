Imports System.Windows.Forms
Imports Xunit

Public Class MyMsgTests

    ''' <summary>Shows a warning box, reads its title and text and clicks OK.</summary>
    Private Shared Function Aviso(show As Action) As String
        Dim lido As String = Nothing
        Answer(Of MyOwnMessageBox)(Sub(m)
                                       lido = Find(Of Label)(m, "lblTitulo").Text & "|" & Find(Of TextBox)(m, "txtMsg").Text
                                       Click(m, "btnOK")
                                   End Sub)
        show()
        Check()
        Return lido
    End Function

    ''' <summary>Shows a yes/no box, reads its title and whether X shows, and clicks the button.</summary>
    Private Shared Function Responde(botao As String, show As Action) As String
        Dim lido As String = Nothing
        Answer(Of MyYesOrNoMessageBox)(Sub(m)
                                           lido = Find(Of Label)(m, "LblMessageBoxTitle").Text & "|" & Find(Of Button)(m, "btFechar").Visible
                                           Click(m, botao)
                                       End Sub)
        show()
        Check()
        Return lido
    End Function

    <Fact>
    Public Sub WShowsTheTextTitleWarningsAndLinesAndRunsClosed()
        Dim fechou = False
        ' With no title given, W shows "AVISO", and the Action passed after the text runs when the
        ' box is closed with OK, which sets fechou.
        Assert.Equal("AVISO|Olá", Aviso(Sub() MyMsg.W("Olá", New Action(Sub() fechou = True))))
        Assert.True(fechou)
        Assert.Equal("Título|Olá", Aviso(Sub() MyMsg.W("Olá", "Título")))
        ' The warning template takes "12" as its value, so the text reads "Foram importados 12
        ' registo(s) com sucesso.".
        Assert.Equal("AVISO|Foram importados 12 registo(s) com sucesso.", Aviso(Sub() MyMsg.W(MyMsg.MyWarnings.ForamImportadosXRegistosComSucesso, "12")))
        ' The array form joins its items with the given separator, so {"a", "b"} and ";" show as
        ' "a;b".
        Assert.Equal("AVISO|a;b", Aviso(Sub() MyMsg.W({"a", "b"}, ";")))
    End Sub

    <Fact>
    Public Sub YNRunsTheAnswersCallbackOnlyAndShowsXWhenAsked()
        ' The log keeps the order the callbacks ran in, so the last assert shows which click ran
        ' which callback.
        Dim log As New List(Of String)
        Dim sim = New Action(Sub() log.Add("sim"))
        Dim nao = New Action(Sub() log.Add("não"))
        ' The title "Pergunta" is read back as "PERGUNTA", and passing True makes the X button
        ' visible.
        Assert.Equal("PERGUNTA|True", Responde("BtSim", Sub() MyMsg.YN("?", "Pergunta", True, sim, nao)))
        Assert.Equal("AVISO|False", Responde("BtNao", Sub() MyMsg.YN("?", sim, nao)))
        ' Clicking X runs neither callback, so this call adds nothing to the log.
        Assert.Equal("AVISO|True", Responde("btFechar", Sub() MyMsg.YN("?", True, sim, nao)))
        ' This overload takes only the yes callback, which BtSim runs.
        Assert.Equal("AVISO|True", Responde("BtSim", Sub() MyMsg.YN("?", True, sim)))
        ' Four questions leave three entries, from the BtSim, BtNao and second BtSim clicks, in
        ' that order.
        Assert.Equal({"sim", "não", "sim"}, log)
    End Sub

    <Fact>
    Public Sub YNPassesTheParametersOfItsActionOfObjectForms()
        Dim log As New List(Of Object)
        Dim guarda = New Action(Of Object)(Sub(p) log.Add(p))
        ' BtSim hands the yes action its parameter 7.
        Assert.Equal("AVISO|True", Responde("BtSim", Sub() MyMsg.YN("?", True, guarda, 7)))
        ' BtNao runs only the second action, with 2. The 1 meant for the first action is never
        ' logged.
        Assert.Equal("AVISO|False", Responde("BtNao", Sub() MyMsg.YN("?", guarda, 1, guarda, 2)))
        ' No parameter follows the second action, so it receives Nothing.
        Responde("BtNao", Sub() MyMsg.YN("?", guarda, 1, guarda))
        Assert.Equal(New Object() {7, 2, Nothing}, log)
    End Sub

    <Fact>
    Public Sub LClosesItselfAfterItsTimeOrWhenClickedAndRunsClosed()
        Dim fechou = 0
        Dim relogio = Stopwatch.StartNew()
        MyMsg.L("Olá", Sub() fechou += 1, JLegenda.Time.Short)
        ' With Time.Short, L returns only after 1.9 to 4 seconds, so the call waits until the
        ' legend goes away on its own.
        Assert.InRange(relogio.ElapsedMilliseconds, 1900, 4000)
        ' The click is delayed by 2500 ms. With Time.None nothing else closes the legend, so L
        ' returns only through this click.
        Answer(Of JLegenda)(Sub(l) Raise(Find(Of Label)(l, "lblLegenda"), "OnClick"), 2500)
        relogio.Restart()
        MyMsg.L("Olá", Sub() fechou += 1, JLegenda.Time.None)
        Check()
        ' This range starts near the 2500 ms answer delay, which shows that the click, and no
        ' timer, ended the wait.
        Assert.InRange(relogio.ElapsedMilliseconds, 2400, 6000)
        ' Each of the two legends ran its closed callback exactly once.
        Assert.Equal(2, fechou)
    End Sub

End Class
