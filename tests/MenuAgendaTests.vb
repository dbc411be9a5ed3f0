Imports System.Windows.Forms
Imports Agenda.Models
Imports Xunit

Public Class MenuAgendaTests

    <Fact>
    Public Sub ShowsTheDayItsTimetableAndBookings()
        Using e As New Ecra()
            ' The fixture's day, Ecra.Dia, is 15/12/2026, and the label shows it as dd/MM/yyyy.
            Assert.Equal("15/12/2026", e.Find(Of Label)("lblData").Text)
            Assert.Equal(Ecra.Dia, e.Find(Of MonthCalendar)("mcData").SelectionStart)
            Assert.Equal(12, e.Find(Of ComboBox)("cmbMeses").SelectedValue)
            Dim slot = e.Events("sbHorario").Single()
            ' A timetable slot ends one second before its period's end, so 09:20 shows as
            ' 09:19:59. Its subject is the subject code with the class code in brackets.
            Assert.Equal({"MAT (A1)", "15/12/2026 08:30:00", "15/12/2026 09:19:59"}, {slot.Text, slot.Start.ToString(), slot.End.ToString()})
            Assert.Equal({"Teste de MAT (01/12/2026 ,9:05)", "Visita de estudo"}, e.Events("sbAgenda").Select(Function(x) x.Text))
            Dim lst = e.Find(Of ListBox)("lstMarcacoes")
            ' The booked-days list holds each booked day of December once.
            Assert.Equal({"15/12/2026", "17/12/2026"}, lst.Items.Cast(Of Object).Select(Function(i) lst.GetItemText(i)))
        End Using
    End Sub

    <Fact>
    Public Sub MonthComboRaisesTheFirstOfThatMonthInTheSchoolYear()
        Using e As New Ecra()
            Dim meses = e.Find(Of ComboBox)("cmbMeses")
            meses.SelectedValue = 3
            meses.SelectedValue = 10
            ' The fixture's school year is 2026/2027. March therefore falls in 2027 and October in
            ' 2026. The label follows the last pick.
            Assert.Equal(New Object() {New Date(2027, 3, 1), New Date(2026, 10, 1)}, e.Raised)
            Assert.Equal("01/10/2026", e.Find(Of Label)("lblData").Text)
        End Using
    End Sub

    <Fact>
    Public Sub InAngolaMonthsUpToAugustStayInTheSchoolYearsFirstYear()
        Dim config = IO.Path.GetTempFileName()
        IO.File.WriteAllText(config, "<configuration><appSettings><add key=""Pais"" value=""Angola"" /></appSettings></configuration>")
        ' A separate AppDomain gets its own configuration file with Pais set to Angola. IsAngola
        ' reads appSettings from that file, while this test's own domain keeps its configuration.
        Dim angola = AppDomain.CreateDomain("Angola", Nothing, New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = config})
        ' DoCallBack runs the Shared method inside the new domain. The result comes back through
        ' the domain's data slot "AlterouData", read with GetData.
        angola.DoCallBack(AddressOf PickMarchInAngola)
        ' In Angola, March stays in 2026, the school year's first year, where the default test
        ' gives 2027.
        Assert.Equal(New Date(2026, 3, 1), angola.GetData("AlterouData"))
        AppDomain.Unload(angola)
    End Sub

    Private Shared Sub PickMarchInAngola()
        Using e As New Ecra()
            e.Find(Of ComboBox)("cmbMeses").SelectedValue = 3
            AppDomain.CurrentDomain.SetData("AlterouData", e.Raised.Single())
        End Using
    End Sub

    <Fact>
    Public Sub PickingADayInTheCalendarRaisesThatDay()
        Using e As New Ecra()
            ' SetDate fires DateChanged, which the MonthCalendar stub turns into ValueChanged.
            ' That raises the day and moves the label.
            e.Find(Of MonthCalendar)("mcData").SetDate(New Date(2026, 12, 22))
            Assert.Equal(New Date(2026, 12, 22), e.Raised.Single())
            Assert.Equal("22/12/2026", e.Find(Of Label)("lblData").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClickingABookedDayRaisesThatDay()
        Using e As New Ecra()
            Dim lst = e.Find(Of ListBox)("lstMarcacoes")
            ' The second booked day is selected before the click, which then raises 17/12/2026.
            lst.SetSelected(1, True)
            Raise(lst, "OnClick")
            Assert.Equal(New Date(2026, 12, 17), e.Raised.Single())
        End Using
    End Sub

    <Fact>
    Public Sub AddOpensANewBookingOfTheHeaderOnTheShownDay()
        Using e As New Ecra()
            Answer(Of JMarcacaoAgenda)(Sub(j)
                                           Assert.Equal("Teste de Matemática, Ana Sousa", Find(Of TextBox)(j, "txtDescricao").Text)
                                           Find(Of ComboBox)(j, "cmbHoraInicio").SelectedIndex = 2
                                           Click(j, "btGravar")
                                       End Sub)
            Click(e.Agenda, "btnAdd")
            Check()
            Dim a = CType(e.Raised.Single(), Models.Agenda)
            ' The new booking keeps key 0, since keys are given by the host's save handler. The
            ' other three values are its class, teacher and subject ids.
            Assert.Equal({0, 4, 7, 3}, {a.Pk_ProfessorAgenda, a.Fk_Turma, a.Fk_Professor, a.Fk_Disciplina})
            Assert.Equal(Ecra.Dia, a.Data)
            Assert.Equal({"09:30", "10:20", "Teste de Matemática, Ana Sousa"}, {a.HoraInicio, a.HoraTermo, a.Descricao})
        End Using
    End Sub

    <Fact>
    Public Sub EditingABookingShowsItAndSavesTheChanges()
        Using e As New Ecra()
            ' EditaMarcacao is wired here to reopen the booking in EventoCalendario, as the
            ' example host does.
            AddHandler e.Agenda.EditaMarcacao, Sub(m) e.Agenda.EventoCalendario(m)
            Answer(Of JMarcacaoAgenda)(Sub(j)
                                           Assert.Equal("Todo o dia", Find(Of ComboBox)(j, "cmbHoraInicio").Text)
                                           Assert.Equal("Todo o dia", Find(Of ComboBox)(j, "cmbHoraTermo").Text)
                                           Assert.Equal("Teste de MAT", Find(Of TextBox)(j, "txtDescricao").Text)
                                           Find(Of TextBox)(j, "txtDescricao").Text = "Teste global"
                                           Click(j, "btGravar")
                                       End Sub)
            Dim ev = e.Events("sbAgenda")
            Raise(ev(0), "OnDoubleClick")
            Check()
            Answer(Of JMarcacaoAgenda)(Sub(j)
                                           Assert.Equal({"10:40", "11:30"}, {Find(Of ComboBox)(j, "cmbHoraInicio").Text, Find(Of ComboBox)(j, "cmbHoraTermo").Text})
                                           j.Close()
                                       End Sub)
            PickMenu(ev(1), "Editar")
            Check()
            ' The first booking's object is raised twice, once to edit and once on save, then the
            ' second's is raised once.
            Assert.Equal({ev(0).Tag, ev(0).Tag, ev(1).Tag}, e.Raised)
            Dim a = CType(ev(0).Tag, Models.Agenda)
            Assert.Equal({"08:30", "11:30", "Teste global"}, {a.HoraInicio, a.HoraTermo, a.Descricao})
        End Using
    End Sub

    <Fact>
    Public Sub DeletingABookingRaisesItAndTimetableSlotsBecomeBookings()
        Using e As New Ecra()
            Dim booking = e.Events("sbAgenda")(1)
            Dim slot = e.Events("sbHorario")(0)
            ' Every item of a booking's context menu carries an icon.
            Assert.All(booking.ContextMenuStrip.Items.Cast(Of ToolStripItem), Sub(i) Assert.NotNull(i.Image))
            PickMenu(booking, "Eliminar")
            PickMenu(slot, "Inserir marcação")
            ' Each menu pick raises the Tag of the event it was picked on.
            Assert.Equal({booking.Tag, slot.Tag}, e.Raised)
        End Using
    End Sub

    <Fact>
    Public Sub DetailsShowTheHoursAndDescriptionUntilClicked()
        Using e As New Ecra()
            Dim texto As String = Nothing
            Answer(Of JLegenda)(Sub(l)
                                    texto = Find(Of Label)(l, "lblLegenda").Text
                                    Raise(Find(Of Label)(l, "lblLegenda"), "OnClick")
                                End Sub)
            PickMenu(e.Events("sbAgenda")(0), "Detalhes")
            Check()
            ' The legend shows the hours, a space and line break, then the description. A click on
            ' the label closes the legend.
            Assert.Equal("08:30 - 11:30 " & vbCrLf & "Teste de MAT", texto)
            Assert.Empty(Application.OpenForms.OfType(Of JLegenda))
        End Using
    End Sub

    <Fact>
    Public Sub AddButtonCanBeHiddenAndRemovedHandlersRaiseNothing()
        Using e As New Ecra()
            e.Agenda.SetBtnVisibility(False)
            Assert.False(e.Find(Of Button)("btnAdd").Visible)
            e.Agenda.SetBtnVisibility(True)
            Assert.True(e.Find(Of Button)("btnAdd").Visible)
            ' Once the handlers are removed, neither a double-click nor a delete raises anything.
            e.Agenda.RemoverHandlers()
            Raise(e.Events("sbAgenda")(0), "OnDoubleClick")
            PickMenu(e.Events("sbAgenda")(0), "Eliminar")
            Assert.Empty(e.Raised)
        End Using
    End Sub

End Class
