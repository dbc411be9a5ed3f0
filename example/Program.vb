' The host's part of the agenda screen: it hands MenuAgenda a ModuleContext and, from memory,
' the months, the class periods, the week's timetable and the bookings, and answers its events.
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports Agenda
Imports MilaLia
Imports Marcacao = Agenda.Models.Agenda
Imports Horario = Agenda.Models.Horario

Public Module Program

    ''' <summary>
    ''' Each entry maps a period's start to its end. HorarioDaSemana reads a period's start and end
    ''' by position in Keys and Values, so entry n is period n: Tempo 0 is 08:30–09:20 and Tempo 5
    ''' is 15:00–15:50.
    ''' </summary>
    Private ReadOnly Tempos As New Dictionary(Of String, String) From {
        {"08:30", "09:20"}, {"09:30", "10:20"}, {"10:40", "11:30"},
        {"11:40", "12:30"}, {"14:00", "14:50"}, {"15:00", "15:50"}}

    ' Weekly timetable: day of the week, period, class id and class name.
    Private ReadOnly Semana As (Dia As DayOfWeek, Tempo As Integer, Turma As Integer, Nome As String)() = {
        (DayOfWeek.Monday, 0, 1, "7A"), (DayOfWeek.Monday, 1, 1, "7A"), (DayOfWeek.Monday, 4, 2, "8B"),
        (DayOfWeek.Tuesday, 2, 2, "8B"), (DayOfWeek.Tuesday, 3, 3, "9C"),
        (DayOfWeek.Wednesday, 0, 3, "9C"), (DayOfWeek.Wednesday, 1, 1, "7A"),
        (DayOfWeek.Thursday, 4, 1, "7A"), (DayOfWeek.Thursday, 5, 2, "8B"),
        (DayOfWeek.Friday, 2, 3, "9C"), (DayOfWeek.Friday, 3, 1, "7A")}

    ''' <summary>
    ''' Bookings live only in memory. Grava adds or replaces them, EliminarEvento removes them, and
    ''' Preenche filters them to the shown week and month.
    ''' </summary>
    Private ReadOnly Marcacoes As New List(Of Marcacao)
    Private ReadOnly Contexto As New ModuleContext
    Private Ecra As MenuAgenda
    ''' <summary>
    ''' This is the last day passed to Preenche. Handlers that change Marcacoes redraw that same day
    ''' through it rather than jumping back to today.
    ''' </summary>
    Private Mostrado As Date

    <STAThread>
    Public Sub Main()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-PT")
        Thread.CurrentThread.CurrentUICulture = Thread.CurrentThread.CurrentCulture
        ' The school year starts in September. In October 2026 this gives 2026; in March 2027 it
        ' also gives 2026.
        Contexto.UserSession.AnoLetivo = If(Today.Month >= 9, Today.Year, Today.Year - 1)
        With Contexto.Header
            .IDTurma = 1
            .IDProfessor = 7
            .IDDisciplina = 3
            .NomeDisciplina = "Matemática"
            .NomeProfessor = "Ana Sousa"
        End With

        ' ClientSize on the window below is taken from this control's own Size. Dock Fill then
        ' keeps the control filling the window as it is resized.
        Ecra = New MenuAgenda With {.ModuleContext = Contexto, .Dock = DockStyle.Fill}
        AddHandler Ecra.AlterouData, AddressOf Preenche
        AddHandler Ecra.FazerNovaMarcacao, AddressOf Grava
        ' A booking asked for editing is handed straight back to EventoCalendario unchanged.
        AddHandler Ecra.EditaMarcacao, Sub(a) Ecra.EventoCalendario(a)
        AddHandler Ecra.EliminarEvento, Sub(a)
                                            Marcacoes.Remove(a)
                                            Preenche(Mostrado)
                                        End Sub
        ' A timetable slot becomes a booking with key 0, which Grava reads as new. It takes the
        ' slot's class, teacher, subject, day and hours, an empty description and Now as its
        ' creation time.
        AddHandler Ecra.FazerNovaMarcacaoDeHorarios, Sub(h) Ecra.EventoCalendario(New Marcacao(0, h.FK_Turma, h.FK_Professor, h.FK_Disciplina, "", h.Dia, h.HoraInicio, h.HoraTermo, h.Disciplina, Now))

        Dim janela As New Form With {.Text = "Agenda", .ClientSize = Ecra.Size}
        janela.Controls.Add(Ecra)
        Ecra.InPopulateMode = True
        ' The month list is filled once here, between the same InPopulateMode settings that
        ' Preenche uses around its own filling.
        Ecra.PreencheMeses(Meses())
        Ecra.InPopulateMode = False
        Preenche(Today)
        Application.Run(janela)
    End Sub

    ''' <summary>The months in school-year order, from September.</summary>
    Private Function Meses() As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("PK_Mes", GetType(Integer))
        dt.Columns.Add("Mes", GetType(String))
        For i = 0 To 11
            ' This maps i = 0..11 to the months in school-year order: i = 0 gives (8 Mod 12) + 1 =
            ' 9 (September), i = 3 gives 12, i = 4 gives 1 and i = 11 gives 8.
            Dim mes = (i + 8) Mod 12 + 1
            ' The name comes from the current culture, which Main sets to pt-PT. ProperCase
            ' capitalises its first letter.
            dt.Rows.Add(mes, StrConv(CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(mes), VbStrConv.ProperCase))
        Next
        Return dt
    End Function

    Private Function HorarioDaSemana(segunda As Date) As List(Of Horario)
        Dim h = Contexto.Header
        ' The subtraction places each slot within the given week: Monday (1) adds 0 days and
        ' Friday (5) adds 4. Periods are numbered from 1, and class 2 gets the code "A2".
        Return Semana.Select(Function(s) New Horario(segunda.AddDays(s.Dia - DayOfWeek.Monday), Tempos.Keys(s.Tempo), Tempos.Values(s.Tempo), s.Tempo + 1,
                                                     h.IDProfessor, s.Turma, h.IDDisciplina, "MAT", "A" & s.Turma, h.NomeProfessor, h.NomeDisciplina, "", s.Nome)).ToList()
    End Function

    Private Sub Preenche(dia As Date)
        Mostrado = dia
        ' This steps back to the Monday of the day's week. Sunday gives (0+6) Mod 7 = 6 days back,
        ' Wednesday gives 2 and Monday gives 0.
        Dim segunda = dia.Date.AddDays(-((dia.DayOfWeek + 6) Mod 7))
        Dim dias As New DataTable
        dias.Columns.Add("ID", GetType(Date))
        dias.Columns.Add("Dia", GetType(String))
        ' The month list gets each booked date of the shown month once, in date order, whatever
        ' the time of its bookings.
        For Each d In Marcacoes.Where(Function(a) a.Data.Year = dia.Year AndAlso a.Data.Month = dia.Month).Select(Function(a) a.Data.Date).Distinct().OrderBy(Function(x) x)
            dias.Rows.Add(d, d.ToString("dd/MM/yyyy"))
        Next

        Ecra.InPopulateMode = True
        Ecra.SetTempos(Tempos)
        Ecra.SetDates(dia)
        ' A booking is shown when it falls from the week's Monday at midnight up to, but not
        ' including, the next Monday.
        Ecra.PreencheActividade(HorarioDaSemana(segunda), Marcacoes.Where(Function(a) a.Data >= segunda AndAlso a.Data < segunda.AddDays(7)).ToList())
        Ecra.PreencheMarcacoesMes(dias)
        Ecra.InPopulateMode = False
    End Sub

    ''' <summary>A new booking (key 0) gets the next key; an edited one replaces the one with its key.</summary>
    Private Sub Grava(a As Marcacao)
        If a.Pk_ProfessorAgenda = 0 Then
            ' A new key is one above the highest key in use, or 1 when the list is empty. A
            ' deleted key comes back only if it was the highest.
            a.Pk_ProfessorAgenda = If(Marcacoes.Count = 0, 1, Marcacoes.Max(Function(m) m.Pk_ProfessorAgenda) + 1)
            a.CreatedOn = Now
            Marcacoes.Add(a)
        Else
            ' A key that is not in the list gives index -1, and this assignment then throws.
            Marcacoes(Marcacoes.FindIndex(Function(m) m.Pk_ProfessorAgenda = a.Pk_ProfessorAgenda)) = a
        End If
        Preenche(Mostrado)
    End Sub

End Module
