Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Agenda.Models
Imports ScheduleBox = Gizmox.WebGUI.Forms.ScheduleBox
Imports ScheduleBoxEvent = Gizmox.WebGUI.Forms.ScheduleBoxEvent

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the module's windows as their user does: finds controls by name, clicks, answers dialogs.</summary>
Friend Module Ui
    ''' <summary>
    ''' Holds the first exception from any Answer callback until Check takes it. Being shared, it
    ''' relies on the assembly's disabled test parallelization.
    ''' </summary>
    Private _failure As Exception

    Friend Sub UsePortugueseCulture()
        ' Sets pt-PT on the current thread, which fixes how dates and hours are formatted and
        ' parsed there.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-PT")
    End Sub

    Friend Function Find(Of T As Control)(parent As Control, name As String) As T
        ' Searches all descendants, and Single throws unless exactly one control has that name.
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Raises a control's event through its protected On... method, as a mouse would.</summary>
    Friend Sub Raise(control As Object, method As String)
        ' Matches only a non-public instance method taking one EventArgs. If there is none,
        ' GetMethod gives Nothing and the Invoke call fails.
        control.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(EventArgs)}, Nothing).Invoke(control, {EventArgs.Empty})
    End Sub

    Friend Sub Click(parent As Control, name As String)
        Find(Of Button)(parent, name).PerformClick()
    End Sub

    ''' <summary>Right-clicks an event of a schedule box and picks the item of its menu with that text.</summary>
    Friend Sub PickMenu(ev As ScheduleBoxEvent, text As String)
        ' &H7B is the Windows WM_CONTEXTMENU message, addressed to the event's own handle.
        Dim contextMenu = Message.Create(ev.Handle, &H7B, ev.Handle, IntPtr.Zero)
        ' Control.WndProc is invoked through reflection so the event handles the message as if
        ' Windows had sent it, which opens its ContextMenuStrip.
        GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ev, {contextMenu})
        ' Exactly one menu item must carry that text, or Single throws.
        ev.ContextMenuStrip.Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text = text).PerformClick()
        ' The menu is closed afterwards so it does not stay open into the next pick.
        ev.ContextMenuStrip.Close()
    End Sub

    ''' <summary>
    ''' Once a form of type T is shown, and at least after milliseconds, answers it with act; a
    ''' failure closes it and is rethrown by Check. Disposing the result stops waiting.
    ''' </summary>
    Friend Function Answer(Of T As Form)(act As Action(Of T), Optional milliseconds As Integer = 50) As IDisposable
        ' A WinForms timer ticks on the UI thread only while messages are pumped, such as in a
        ' dialog's loop or in DoEvents.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = milliseconds}
        AddHandler timer.Tick, Sub()
                                   ' Ticks that find no visible form of type T do nothing, so
                                   ' polling goes on until one appears.
                                   Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                   If f Is Nothing Then Return
                                   ' The timer is disposed before act runs, so act runs once even
                                   ' if it pumps messages itself.
                                   timer.Dispose()
                                   Try
                                       act(f)
                                   Catch ex As Exception
                                       ' Only the first failure is kept, and later ones are
                                       ' dropped until Check clears it.
                                       _failure = If(_failure, ex)
                                       ' Closing the form lets the test's blocked show call return
                                       ' and reach Check.
                                       f.Close()
                                   End Try
                               End Sub
        timer.Start()
        Return timer
    End Function

    Friend Sub Check()
        ' The field is cleared before throwing, so a failure is reported once and does not carry
        ' into the next test.
        Dim failure = _failure
        _failure = Nothing
        If failure IsNot Nothing Then Throw New Exception("Dialog answer failed", failure)
    End Sub
End Module

''' <summary>
''' A MenuAgenda in a shown window, filled as the example host fills it, with the events
''' it raises kept in order.
''' </summary>
Friend Class Ecra
    Implements IDisposable

    Friend Shared ReadOnly Dia As New Date(2026, 12, 15)
    ''' <summary>
    ''' Maps the start hour of each of three periods to its end hour.
    ''' </summary>
    Friend Shared ReadOnly Tempos As New Dictionary(Of String, String) From {{"08:30", "09:20"}, {"09:30", "10:20"}, {"10:40", "11:30"}}
    Friend ReadOnly Janela As New Form
    Friend ReadOnly Agenda As New MenuAgenda
    ''' <summary>
    ''' Takes the arguments of the five MenuAgenda events subscribed in New, in the order they were
    ''' raised.
    ''' </summary>
    Friend ReadOnly Raised As New List(Of Object)

    Friend Shared Function Slot() As Horario
        ' A lesson on Dia from 08:30 to 09:20, matching the first period in Tempos.
        Return New Horario(Dia, "08:30", "09:20", 1, 7, 4, 3, "MAT", "A1", "Ana Sousa", "Matemática", "7", "A")
    End Function

    Friend Shared Function Marcacoes() As List(Of Models.Agenda)
        ' One booking on Dia covers all three periods, from 08:30 to 11:30, and one falls two days
        ' later.
        Return New List(Of Models.Agenda) From {
            New Models.Agenda(1, 4, 7, 3, "Teste de MAT", Dia, "08:30", "11:30", "MAT", New Date(2026, 12, 1, 9, 5, 0)),
            New Models.Agenda(2, 4, 0, 3, "Visita de estudo", Dia.AddDays(2), "10:40", "11:30", "", Dia)}
    End Function

    Friend Sub New()
        UsePortugueseCulture()
        Agenda.ModuleContext.UserSession.AnoLetivo = 2026
        With Agenda.ModuleContext.Header
            .IDTurma = 4
            .IDProfessor = 7
            .IDDisciplina = 3
            .NomeDisciplina = "Matemática"
            .NomeProfessor = "Ana Sousa"
        End With
        ' All handlers are attached before the window is shown and filled.
        AddHandler Agenda.AlterouData, Sub(d) Raised.Add(d)
        AddHandler Agenda.FazerNovaMarcacao, Sub(a) Raised.Add(a)
        AddHandler Agenda.EditaMarcacao, Sub(a) Raised.Add(a)
        AddHandler Agenda.EliminarEvento, Sub(a) Raised.Add(a)
        AddHandler Agenda.FazerNovaMarcacaoDeHorarios, Sub(h) Raised.Add(h)
        Janela.ClientSize = Agenda.Size
        Janela.Controls.Add(Agenda)
        Janela.Show()

        Dim meses As New DataTable
        meses.Columns.Add("PK_Mes", GetType(Integer))
        meses.Columns.Add("Mes", GetType(String))
        For i = 0 To 11
            ' PK_Mes runs from September round to August: i=0 gives (8 Mod 12)+1=9, and i=4 gives
            ' (12 Mod 12)+1=1.
            meses.Rows.Add((i + 8) Mod 12 + 1, "M" & i)
        Next
        Dim dias As New DataTable
        dias.Columns.Add("ID", GetType(Date))
        dias.Columns.Add("Dia", GetType(String))
        For Each a In Marcacoes()
            ' Adds one row per booked date, shown as dd/MM/yyyy.
            dias.Rows.Add(a.Data, a.Data.ToString("dd/MM/yyyy"))
        Next
        ' All the filling calls sit between setting InPopulateMode to True and back to False.
        Agenda.InPopulateMode = True
        Agenda.PreencheMeses(meses)
        Agenda.SetTempos(Tempos)
        Agenda.SetDates(Dia)
        Agenda.PreencheActividade(New List(Of Horario) From {Slot()}, Marcacoes())
        Agenda.PreencheMarcacoesMes(dias)
        Agenda.InPopulateMode = False
        ' Runs pending window messages, so the filled controls are processed before a test reads
        ' them.
        Application.DoEvents()
    End Sub

    Friend Function Find(Of T As Control)(name As String) As T
        Return Ui.Find(Of T)(Agenda, name)
    End Function

    Friend Function Events(box As String) As List(Of ScheduleBoxEvent)
        ' The events of a schedule box are taken from its child controls.
        Return Find(Of ScheduleBox)(box).Controls.OfType(Of ScheduleBoxEvent)().ToList()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing the form also disposes the MenuAgenda placed in it.
        Janela.Dispose()
    End Sub
End Class
