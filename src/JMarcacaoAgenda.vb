Imports Componentes
Imports MilaLia

Public Class JMarcacaoAgenda
    ''' <summary>
    ''' Booking supplied by PopulateForm; Grava writes the description and times into this same
    ''' object and passes it on through NovaMarcacao.
    ''' </summary>
    Private _agenda As Models.Agenda
    Private _todoDia As Boolean
    Private dirtyWarning As New WarningOnDirty()

    Private m As ModuleContext
    ''' <summary>
    ''' Keys are period start times and values their end times; each pair is added at the same index
    ''' in both combos, so index i in one matches index i in the other.
    ''' </summary>
    Private temposTurma As New Dictionary(Of String, String)

    Public Sub PopulateForm(agenda As Models.Agenda, m As ModuleContext, temposTurma As Dictionary(Of String, String))
        Me.m = m
        Me._agenda = agenda
        Me.temposTurma = temposTurma
        dirtyWarning.SetWarningsToEnableTo(False)
        dirtyWarning.SetOriginalWarningControlTemplate()
        ' Combos must be filled before the whole-day check below, which reads their items.
        PreencheComboTemposLectivos()
        ' A zero key means a new booking: the description is prefilled and the caret put at its
        ' end.
        If (agenda.Pk_ProfessorAgenda = 0) Then
            txtDescricao.Text = "Teste de " & m.Header.NomeDisciplina & ", " & m.Header.NomeProfessor
            txtDescricao.SelectionStart = txtDescricao.TextLength()
        Else
            Dim duracaoTotal = Get_InicioAndTermo
            If agenda.HoraInicio = duracaoTotal(0) AndAlso agenda.HoraTermo = duracaoTotal(1) Then
                cmbHoraInicio.SelectedIndex = 0
                cmbHoraTermo.SelectedIndex = 0
            Else
                ' Set as text rather than by index, so the shown value may match no item.
                cmbHoraInicio.Text = agenda.HoraInicio
                cmbHoraTermo.Text = agenda.HoraTermo
            End If

            txtDescricao.Text = agenda.Descricao
        End If
        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub PreencheComboTemposLectivos()
        Dim TODO_O_DIA = "Todo o dia"
        If temposTurma.Count > 0 Then
            cmbHoraInicio.AddItem(TODO_O_DIA)
            cmbHoraTermo.AddItem(TODO_O_DIA)
        End If
        For Each tempo In temposTurma
            cmbHoraInicio.AddItem(tempo.Key)
            cmbHoraTermo.AddItem(tempo.Value)
        Next

    End Sub

    Private Sub btFechar_Click(sender As Object, e As EventArgs)
        Me.Close()
        Me.Dispose()
        DisposeHandlers()
    End Sub



    Private Function BadDataOn() As Boolean
        Dim reg As String = ""
        Dim cap As String = "Validação de Campos"

        Dim hras As String

        hras = ""

        If cmbHoraInicio.SelectedIndex > 0 OrElse cmbHoraTermo.SelectedIndex > 0 Then
            hras = Helper.GetClockError(cmbHoraInicio.Text, cmbHoraTermo.Text)
        End If

        If cmbHoraInicio.SelectedIndex < 0 OrElse cmbHoraTermo.SelectedIndex < 0 Then
            hras = Helper.GetClockError(cmbHoraInicio.Text, cmbHoraTermo.Text)
        End If

        If hras = "" Then
            ' Set only when the times pass, so Grava sees the last valid choice.
            _todoDia = cmbHoraInicio.SelectedIndex = 0
        Else
            reg += hras & vbNewLine
        End If

        If Trim(txtDescricao.Text) = "" Then reg = reg + "Descrição incorreta." & vbNewLine

        If reg = "" Then
            Return False
        Else
            ' Every problem found is shown in one warning, and True stops the save.
            MyMsg.W(reg, cap)
            Return True
        End If
    End Function


    Private Function Get_InicioAndTermo() As String()
        Dim hrInicio = ""
        Dim hrTermo = ""
        If cmbHoraInicio.Items.Count > 0 Then
            hrInicio = cmbHoraInicio.Items(1)
        End If
        If cmbHoraTermo.Items.Count > 0 Then
            hrTermo = cmbHoraTermo.Items(cmbHoraTermo.Items.Count - 1)
        End If

        Return New String() {hrInicio, hrTermo}
    End Function

    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click
        If BadDataOn() Then
            Exit Sub
        End If

        Grava()
    End Sub

    Private Sub Grava()
        Dim eventos As New List(Of Models.Agenda)
        Dim start, term As String

        start = cmbHoraInicio.Text
        term = cmbHoraTermo.Text
        If _todoDia Then
            Dim tempos = Get_InicioAndTermo()
            start = tempos(0)
            term = tempos(1)
        End If
        _agenda.Descricao = txtDescricao.Text
        _agenda.HoraInicio = start
        _agenda.HoraTermo = term

        Me.Close()
        Me.Dispose()

        ' Subscribers are detached only after this, so they still receive the booking.
        RaiseEvent NovaMarcacao(_agenda)

        DisposeHandlers()
    End Sub

    Private Sub cmbHoraInicio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbHoraInicio.SelectedIndexChanged
        If cmbHoraInicio.SelectedIndex < 0 Then
            Exit Sub
        End If

        ' Keeps the end on the same period as the chosen start.
        cmbHoraTermo.SelectedIndex = cmbHoraInicio.SelectedIndex
    End Sub

#Region "EXTRA"
    Private Sub DisposeHandlers()
        ' Detaches each subscriber in the current invocation list so that none of them stays
        ' attached after the form closes.
        If NovaMarcacaoEvent Is Nothing Then Return

        Dim invkList = Me.NovaMarcacaoEvent.GetInvocationList()
        Dim hand As [Delegate]
        For Each hand In invkList
            RemoveHandler NovaMarcacao, hand
        Next


    End Sub

    ''' <summary>
    ''' Dirty tracking is wired to btGravar and the form's controls only once the form loads.
    ''' </summary>
    Private Sub JMarcacaoAgenda_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(btGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty(Me)
    End Sub

    ''' <summary>
    ''' Carries the same Agenda object that was passed to PopulateForm, updated in place by Grava.
    ''' </summary>
    Public Event NovaMarcacao(a As Models.Agenda)

#End Region

End Class
