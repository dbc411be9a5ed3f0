Imports System.Windows.Forms
Imports Xunit

Public Class JMarcacaoAgendaTests

    ''' <summary>Opens a new booking from "+", fills it and saves; gives the warning's title and text, or Nothing.</summary>
    Private Shared Function Grava(e As Ecra, fill As Action(Of Form)) As String
        ' This stays Nothing unless the message box appears. So a save that shows no warning
        ' returns Nothing.
        Dim aviso As String = Nothing
        ' The answers for the booking form and its message box are registered before the "+" click
        ' that opens the form.
        Answer(Of JMarcacaoAgenda)(Sub(j)
                                       fill(j)
                                       Using Answer(Of MyOwnMessageBox)(Sub(m)
                                                                            aviso = Find(Of Label)(m, "lblTitulo").Text & "|" & Find(Of TextBox)(m, "txtMsg").Text
                                                                            Click(m, "btnOK")
                                                                        End Sub)
                                           Click(j, "btGravar")
                                       End Using
                                       ' When a warning was shown, the booking form is still open
                                       ' at this point, so it is closed here.
                                       If aviso IsNot Nothing Then j.Close()
                                   End Sub)
        Click(e.Agenda, "btnAdd")
        Check()
        Return aviso
    End Function

    Private Shared Function Horas(j As Form, inicio As Object, termo As Object) As Form
        For Each c In {("cmbHoraInicio", inicio), ("cmbHoraTermo", termo)}
            If TypeOf c.Item2 Is Integer Then Find(Of ComboBox)(j, c.Item1).SelectedIndex = c.Item2 Else Find(Of ComboBox)(j, c.Item1).Text = c.Item2
        Next
        Return j
    End Function

    <Fact>
    Public Sub PeriodsAreTodoODiaThenEachPeriodAndAStartPicksItsEnd()
        Using e As New Ecra()
            Dim itens As String() = Nothing
            Assert.Null(Grava(e, Sub(j)
                                     Dim inicio = Find(Of ComboBox)(j, "cmbHoraInicio")
                                     Dim termo = Find(Of ComboBox)(j, "cmbHoraTermo")
                                     itens = inicio.Items.Cast(Of String).Concat(termo.Items.Cast(Of String)).ToArray()
                                     inicio.SelectedIndex = 3
                                     Assert.Equal("11:30", termo.Text)
                                     inicio.SelectedIndex = 0
                                 End Sub))
            Assert.Equal({"Todo o dia", "08:30", "09:30", "10:40", "Todo o dia", "09:20", "10:20", "11:30"}, itens)
            Dim a = CType(e.Raised.Single(), Models.Agenda)
            Assert.Equal({"08:30", "11:30"}, {a.HoraInicio, a.HoraTermo})
        End Using
    End Sub

    <Fact>
    Public Sub WrongHoursOrAnEmptyDescriptionAreListedAndNothingIsSaved()
        Using e As New Ecra()
            Dim titulo = "Validação de Campos|"
            ' Start index 2 is 09:30 and end index 1 is 09:20, so the start is not before the end.
            Assert.Equal(titulo & "A hora de início tem de ser anterior à hora de termo." & vbCrLf, Grava(e, Sub(j) Horas(j, 2, 1)))
            Assert.Equal(titulo & "Hora de início incorreta." & vbCrLf, Grava(e, Sub(j) Horas(j, 0, 2)))
            Assert.Equal(titulo & "A hora de início tem de ser anterior à hora de termo." & vbCrLf, Grava(e, Sub(j) Horas(j, "9:00", "8:00")))
            ' With the default hours and a blank description, three faults are listed in this
            ' order, each followed by a line break.
            Assert.Equal(titulo & "Hora de início incorreta." & vbCrLf & "Hora de termo incorreta." & vbCrLf & "Descrição incorreta." & vbCrLf,
                         Grava(e, Sub(j) Find(Of TextBox)(j, "txtDescricao").Text = " "))
            ' No warning case raised a booking.
            Assert.Empty(e.Raised)
            Assert.Null(Grava(e, Sub(j) Horas(j, "9:00", "9:50")))
            Dim a = CType(e.Raised.Single(), Models.Agenda)
            ' Typed hours are saved as typed, not zero-padded: 9:00 stays 9:00.
            Assert.Equal({"9:00", "9:50"}, {a.HoraInicio, a.HoraTermo})
        End Using
    End Sub

    <Fact>
    Public Sub AChangeOnceShownMarksTheSaveButton()
        Using e As New Ecra()
            Dim antes As String = Nothing, depois As String = Nothing
            Answer(Of JMarcacaoAgenda)(Sub(j)
                                           Dim gravar = Find(Of Gizmox.WebGUI.Forms.Button)(j, "btGravar")
                                           ' Before any change, the save button's template and
                                           ' colour name together read "BtGravar_StyleWhite".
                                           antes = gravar.CustomTemplate & gravar.BackColor.Name
                                           Find(Of TextBox)(j, "txtDescricao").Text &= "!"
                                           depois = gravar.CustomTemplate & gravar.BackColor.Name
                                           j.Close()
                                       End Sub)
            Click(e.Agenda, "btnAdd")
            Check()
            Assert.Equal("BtGravar_StyleWhite", antes)
            Assert.NotEqual(antes, depois)
        End Using
    End Sub

End Class
