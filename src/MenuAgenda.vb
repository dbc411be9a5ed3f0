' A user control that shows one day's agenda entries and timetable slots in two schedule boxes. It
' also has a month combo, a calendar, a date label and a list of booked days for moving between
' dates. The date label is the shared state: GetDate parses it back, and the fill methods use it
' as the first date of both boxes. Each navigation handler sets InPopulateMode while it updates
' the other date controls, so their change handlers return early, and then raises AlterouData.
' Context-menu and double-click actions read the clicked entry's Tag and raise edit, delete or
' convert events, and new bookings go through a JMarcacaoAgenda dialog.
Option Explicit On

Imports Gizmox.WebGUI
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Extensions
Imports ServiceStack.Text
Imports Agenda.Models

Public Class MenuAgenda
    Inherits MilaLia.Core.Web.UserControlBase

    ''' <summary>
    ''' Load puts these values in the Tag of each context-menu item, so the menu-click handlers
    ''' choose an action from the item's Tag.
    ''' </summary>
    Private Enum Accao
        Detalhes
        Converter
        Editar
        Eliminar
    End Enum

    Public Event EliminarEvento(h As Models.Agenda)
    Public Event AlterouData(dia As Date)
    Public Event FazerNovaMarcacao(h As Models.Agenda)
    Public Event FazerNovaMarcacaoDeHorarios(h As Models.Horario)
    Public Event EditaMarcacao(h As Models.Agenda)

    ''' <summary>
    ''' Passed unchanged to every JMarcacaoAgenda dialog opened by EventoCalendario, and replaced as
    ''' a whole by SetTempos.
    ''' </summary>
    Public Property HoraInicioTermo As Dictionary(Of String, String) = New Dictionary(Of String, String)
    ''' <summary>
    ''' Re-entrancy guard: while True, the month, calendar and list handlers exit at once. It is
    ''' public, so a caller can also suppress them.
    ''' </summary>
    Public Property InPopulateMode As Boolean
    Public Property ModuleContext As ModuleContext = New ModuleContext()

    ''' <summary>
    ''' The menu-click handlers cast these Tags back to Accao, so every menu item they read needs
    ''' one. cmConverter gets a Tag but no icon.
    ''' </summary>
    Private Sub MenuAgenda_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.cmEditar.Icon = MyResources.GetIcon(MyResourcesIcons.calendar_edit)
        Me.cmEliminar.Icon = MyResources.GetIcon(MyResourcesIcons.calendar_delete)
        Me.cmDetalhes.Icon = MyResources.GetIcon(MyResourcesIcons.information)

        Me.cmEditar.Tag = Accao.Editar
        Me.cmEliminar.Tag = Accao.Eliminar
        Me.cmDetalhes.Tag = Accao.Detalhes
        Me.cmConverter.Tag = Accao.Converter
    End Sub

    Public Sub PopulateForm()
    End Sub

    Public Sub SetTempos(d As Dictionary(Of String, String))
        Me.HoraInicioTermo = d
    End Sub

    ''' <summary>
    ''' The label is set first because GetDate reads it back to fill the calendar and combo.
    ''' InPopulateMode is not set here, so the change handlers for those controls are not suppressed
    ''' unless the caller set it.
    ''' </summary>
    Public Sub SetDates(d As Date)
        ' Set Day
        Me.lblData.Text = d.To_ddmmyyyy_ZeroPadded

        ' Set Date
        Me.mcData.Value = Me.GetDate()

        ' Set Month
        cmbMeses.SelectedValue = Me.GetDate.Month
    End Sub

    Public Sub PreencheMeses(dt As DataTable)
        ' PK_Mes must hold month numbers 1 to 12. Other code selects this combo by Date.Month and
        ' builds a date from its value.
        Me.cmbMeses.SetDataSource(dt, "PK_Mes", "Mes")
    End Sub

    ''' <summary>
    ''' Both boxes are cleared and moved to the label's date before any entries are added, so
    ''' entries from the previously shown day do not remain.
    ''' </summary>
    Public Sub PreencheActividade(lh As List(Of Horario), la As List(Of Models.Agenda))
        Me.sbAgenda.Events.Clear()
        Me.sbAgenda.FirstDate = Me.GetDate

        Me.sbHorario.Events.Clear()
        Me.sbHorario.FirstDate = Me.GetDate

        PreencheActividadeAgenda(la)
        PreencheActividadeHorario(lh)

        ' Fazendo scroll para 06H
        Me.spnlCalendario.ScrollVerticallyTo(314)
    End Sub

    Private Sub PreencheActividadeHorario(l As List(Of Horario))
        Dim hsevent As ScheduleBoxEvent

        ' The end time is moved back one second, so a 08:00 to 09:00 slot is added as ending at
        ' 08:59:59.
        For Each h As Horario In l

            ' ScheduleBox possui uma baita coleção de eventos que podem ser adicionados a qualquer momento.
            ' É aqui que os elementos vão ser adicionados. Basta fazer: 
            '      myscheduleBox.Events.Add(...parametros bla bla bla)
            hsevent = Me.sbHorario.Events.Add(h.Celula(), h.DataInicio(), h.DataTermo().AddSeconds(-1))

            ' A propriedade TAG serve para armazenar dados no elemento; não é visual.
            '
            ' Quero utilizar isso exatamente para identificar quando o usuário clicar num certo evento, posso recuperar os
            ' dados que o mesmo contém.
            '
            hsevent.Tag = h
            ' Right-clicking a timetable slot opens cmHorario, which sbHorario_MenuClick handles
            ' through the slot's Horario Tag.
            hsevent.ContextMenu = Me.cmHorario
        Next

    End Sub

    Private Sub PreencheActividadeAgenda(l As List(Of Models.Agenda))
        Dim agendaevent As ScheduleBoxEvent

        ' Entries with Fk_Professor = 0 show only the description; all others also show when they
        ' were created.
        For Each a As Models.Agenda In l
            If a.Fk_Professor = 0 Then
                agendaevent = Me.sbAgenda.Events.Add(a.Descricao(), a.DataInicio(), a.DataTermo().AddSeconds(-1))
                agendaevent.Tag = a
                agendaevent.ContextMenu = Me.cmAgenda
            Else
                Dim ddmmyy = a.CreatedOn.To_ddmmyyyy_ZeroPadded
                Dim dHour = a.CreatedOn.Hour

                ' Only the minute is zero-padded, so an entry created at 7:05 shows as "(date
                ' ,7:05)", with an unpadded hour.
                Dim dMinute = If(a.CreatedOn.Minute <= 9, "0" & a.CreatedOn.Minute, a.CreatedOn.Minute.ToString())


                Dim created = "({0} ,{1})".FormatWith(ddmmyy, dHour & ":" & dMinute)

                agendaevent = Me.sbAgenda.Events.Add(a.Descricao() & " " & created, a.DataInicio(), a.DataTermo().AddSeconds(-1))
                agendaevent.Tag = a
                agendaevent.ContextMenu = Me.cmAgenda
            End If
        Next
    End Sub

    ''' <summary>
    ''' Falls back to Now, including the time of day, whenever the label does not hold a parseable
    ''' date, for example before SetDates has run.
    ''' </summary>
    Private Function GetDate() As Date
        If Not lblData.Text.IsDate() Then Return Now
        Return CType(lblData.Text, Date)
    End Function

    ''' <summary>
    ''' lstMarcacoes_Click casts SelectedValue to Date, so the ID column must hold dates, not
    ''' numeric keys.
    ''' </summary>
    Public Sub PreencheMarcacoesMes(dt As DataTable)
        Me.lstMarcacoes.DisplayMember = "Dia"
        Me.lstMarcacoes.ValueMember = "ID"
        Me.lstMarcacoes.DataSource = dt

        ' Sempre que é definido um novo datasource, parece que o evento SelectedValueChanged 
        ' é levantado. É correcção, pois se muda o datasource, é porque existe mudança de tabela.

        If Me.lstMarcacoes.Items.Count > 0 Then Me.lstMarcacoes.SetSelected(0, False)

    End Sub

    Private Sub cmbMeses_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbMeses.SelectedValueChanged

        If Me.InPopulateMode Then Exit Sub

        If cmbMeses.SkipSelectedValueChanged(Of Integer)(False) Then Exit Sub


        Me.InPopulateMode = True

        ' Months 1 to 8 belong to the second calendar year of the school year, except in Angola.
        ' With AnoLetivo N, month 3 gives 1 March N+1 and month 10 gives 1 October N.
        Dim anoLectivo As Integer = ModuleContext.UserSession.AnoLetivo
        Dim mes As Integer = CType(cmbMeses.SelectedValue, Integer)

        If mes <= 8 AndAlso Not Helper.IsAngola() Then anoLectivo += 1

        ' Actualizar data sem disparar eventos nos respectivos componentes:
        Dim pDiaPreenchido As New Date(anoLectivo, mes, 1)
        ' Both controls are updated while InPopulateMode is True, so mcData_ValueChanged returns
        ' without raising AlterouData a second time.
        Me.lblData.Text = pDiaPreenchido.To_ddmmyyyy_ZeroPadded
        Me.mcData.Value = pDiaPreenchido

        RaiseEvent AlterouData(pDiaPreenchido)

        Me.InPopulateMode = False
    End Sub

    ''' <summary>
    ''' Runs when the user picks a day. Because of the flag, setting the combo below does not
    ''' re-enter cmbMeses_SelectedValueChanged.
    ''' </summary>
    Private Sub mcData_ValueChanged(sender As Object, e As EventArgs) Handles mcData.ValueChanged
        If Me.IsInDesignMode Then Exit Sub

        If Me.InPopulateMode Then Exit Sub

        Me.InPopulateMode = True

        ' Carregar mês se necessário:
        Me.lblData.Text = Me.mcData.Value.To_ddmmyyyy_ZeroPadded
        Me.cmbMeses.SelectedValue = Me.mcData.Value.Month

        RaiseEvent AlterouData(Me.mcData.Value)

        Me.InPopulateMode = False
    End Sub

    ''' <summary>
    ''' Navigation happens on click rather than on selection change, since setting a new DataSource
    ''' can select an item without any user action.
    ''' </summary>
    Private Sub lstMarcacoes_Click(sender As Object, e As EventArgs) Handles lstMarcacoes.Click
        If Me.InPopulateMode Then Exit Sub

        If Me.lstMarcacoes.SelectedItem Is Nothing Then Exit Sub


        Me.InPopulateMode = True

        Dim selectedDate = CType(Me.lstMarcacoes.SelectedValue, Date)
        Me.lblData.Text = selectedDate.To_ddmmyyyy_ZeroPadded
        Me.mcData.Value = selectedDate

        RaiseEvent AlterouData(selectedDate)

        Me.InPopulateMode = False
    End Sub

    Private Sub sbAgenda_EventDoubleClick(sender As Object, e As ScheduleBox.ScheduleBoxEventArgs) Handles sbAgenda.EventDoubleClick
        ' TryCast skips entries whose Tag is not an Agenda, such as anything added without one.
        Dim a = TryCast(e.Event.Tag, Models.Agenda)
        If a Is Nothing Then Exit Sub

        RaiseEvent EditaMarcacao(a)
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' The new booking takes its ids from the module header, the label's date via GetDate, and
        ' Now, and is only shown in the dialog, not saved here.
        EventoCalendario(New Models.Agenda(0,
                                          Me.ModuleContext.Header.IDTurma,
                                          Me.ModuleContext.Header.IDProfessor,
                                          Me.ModuleContext.Header.IDDisciplina,
                                          "",
                                          Me.GetDate(),
                                          "",
                                          "",
                                          Me.ModuleContext.Header.NomeDisciplina,
                                          Now))
    End Sub

    ''' <summary>
    ''' A new dialog is created on each call. Its NovaMarcacao event is passed on to the host as
    ''' FazerNovaMarcacao through SetNovaMarcacao.
    ''' </summary>
    Public Sub EventoCalendario(horario As Models.Agenda)
        Dim j As New JMarcacaoAgenda
        AddHandler j.NovaMarcacao, AddressOf SetNovaMarcacao
        j.PopulateForm(horario, Me.ModuleContext, Me.HoraInicioTermo)
        j.ShowDialog()
    End Sub

    Private Sub SetNovaMarcacao(data As Models.Agenda)
        RaiseEvent FazerNovaMarcacao(data)
    End Sub


    Private Sub sbAgenda_MenuClick(ByVal objSource As Object, ByVal objArgs As MenuItemEventArgs) Handles sbAgenda.MenuClick
        Dim evento As ScheduleBoxEvent = CType(objArgs.Member, ScheduleBoxEvent)
        Dim cm As MenuItem = objArgs.MenuItem
        Dim a As Models.Agenda = CType(evento.Tag, Models.Agenda)

        ' Converter has no case here, so choosing it on an agenda entry does nothing. Detalhes
        ' shows start, end and description in a message.
        Select Case CType(cm.Tag, Accao)
            Case Accao.Editar
                RaiseEvent EditaMarcacao(a)
            Case Accao.Eliminar
                RaiseEvent EliminarEvento(a)
            Case Accao.Detalhes
                Dim s = a.HoraInicio & " - " & a.HoraTermo & " " & ControlChars.NewLine & a.Descricao
                MyMsg.L(s)
        End Select
    End Sub

    ''' <summary>
    ''' Comando para converter um horário em marcação para o dia specificado
    ''' </summary>
    ''' <param name="objSource">Horário</param>
    ''' <param name="objArgs">Cell no horário</param>
    Private Sub sbHorario_MenuClick(ByVal objSource As Object, ByVal objArgs As MenuItemEventArgs) Handles sbHorario.MenuClick
        ' Only Converter acts; the slot's Horario is passed to the host through
        ' FazerNovaMarcacaoDeHorarios.
        Dim evento As ScheduleBoxEvent = CType(objArgs.Member, ScheduleBoxEvent)
        Dim cm As MenuItem = objArgs.MenuItem
        Dim a As Horario = CType(evento.Tag, Horario)

        Select Case CType(cm.Tag, Accao)
            Case Accao.Converter
                Me.ConverterHorarioEmAgenda(a)
        End Select
    End Sub

    Private Sub ConverterHorarioEmAgenda(horario As Horario)
        RaiseEvent FazerNovaMarcacaoDeHorarios(horario)
    End Sub


    Private Sub EliminaEvento(args As Object)
        ' DirectCast requires args to be a Models.Agenda.
        Dim h = DirectCast(args, Models.Agenda)
        RaiseEvent EliminarEvento(h)
    End Sub

    Public Sub SetBtnVisibility(value As Boolean)
        Me.btnAdd.Visible = value
    End Sub

    ' Limpar handlers para evitar memory leaks
    Public Sub RemoverHandlers()
        ' Only the two sbAgenda handlers are detached; the other Handles subscriptions of this
        ' control stay attached.
        RemoveHandler Me.sbAgenda.EventDoubleClick, AddressOf sbAgenda_EventDoubleClick
        RemoveHandler Me.sbAgenda.MenuClick, AddressOf sbAgenda_MenuClick
    End Sub


End Class
