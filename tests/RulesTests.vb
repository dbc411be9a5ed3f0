Imports Agenda.EnumsEUteis
Imports Agenda.Models
Imports Xunit

Public Class RulesTests

    <Fact>
    Public Sub ListarHoraGivesHHmmAndLeavesOtherTextAsItIs()
        ' "8:30" gains its leading zero and "08:30:00" loses its seconds, while empty and non-hour
        ' text pass through unchanged.
        Assert.Equal({"08:30", "08:30", "", "Todo o dia"}, {"8:30", "08:30:00", "", "Todo o dia"}.Select(AddressOf Helper.ListarHora))
    End Sub

    <Fact>
    Public Sub GetClockErrorNamesEachFault()
        ' A valid start before a valid end gives an empty string, not a message.
        Assert.Equal("", Helper.GetClockError("8:30", "9:20"))
        Assert.Equal("Hora de início incorreta.", Helper.GetClockError("Todo o dia", "9:20"))
        Assert.Equal("Hora de termo incorreta.", Helper.GetClockError("8:30", "25:00"))
        ' Empty and Nothing both count as bad hours, and the two faults are joined by vbNewLine.
        Assert.Equal("Hora de início incorreta." & vbNewLine & "Hora de termo incorreta.", Helper.GetClockError("", Nothing))
        ' Equal hours are rejected, so the start must be strictly earlier than the end.
        Assert.Equal("A hora de início tem de ser anterior à hora de termo.", Helper.GetClockError("9:20", "9:20"))
    End Sub

    <Fact>
    Public Sub AgendaGivesMinValueAndHorarioThrowsOnTextThatIsNoHour()
        UsePortugueseCulture()
        ' The end hour "x" is not an hour, which the next asserts use to compare the two models.
        Dim a As New Models.Agenda(1, 1, 1, 1, "", New Date(2026, 12, 15), "8:30", "x", "", Now)
        ' DataInicio combines the Date with the start hour, so 15/12/2026 and "8:30" give 08:30 on
        ' that day.
        Assert.Equal(New Date(2026, 12, 15, 8, 30, 0), a.DataInicio())
        ' Agenda turns an end hour it cannot read into Date.MinValue instead of failing.
        Assert.Equal(Date.MinValue, a.DataTermo())
        Dim h As New Horario(New Date(2026, 12, 15, 13, 0, 0), "8:30", "x", 2, 1, 1, 1, "MAT", "A1", "", "", "", "")
        Assert.Equal("MAT (A1)", h.Celula())
        ' The 13:00 time in the Date is replaced by the start hour 08:30.
        Assert.Equal(New Date(2026, 12, 15, 8, 30, 0), h.DataInicio())
        ' For the same "x", Horario throws a FormatException instead of falling back.
        Assert.Throws(Of FormatException)(Function() h.DataTermo())
    End Sub

End Class
