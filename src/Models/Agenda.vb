' Holds two schedule models built from stored rows: Agenda for a teacher's entries and Horario for
' timetable slots. Both constructors pass the hour texts through Helper.ListarHora and keep the
' results. DataInicio and DataTermo later join the day, written by To_ddmmyyyy_ZeroPadded, with
' that stored hour text and parse the result into a full date and time. Agenda parses with
' Date.TryParse, while Horario uses Date.Parse, which throws when the joined text is not a valid
' date for the current culture.
Imports MilaLia.Core
Imports ServiceStack.Text
Imports Agenda.EnumsEUteis
Imports Agenda.BD

Namespace Models

    Public Class Agenda

        Public Property Pk_ProfessorAgenda As Integer
        Public Property Fk_Turma As Integer
        Public Property Fk_Professor As Integer
        Public Property Fk_Disciplina As Integer
        Public Property Descricao As String
        Public Property Data As Date
        Public Property HoraInicio As String
        Public Property HoraTermo As String
        'campos "extra" / mostrar na listagem
        Public Property Disciplina As String
        Public Property CreatedOn As Date

        Public Function DataInicio() As Date
            Dim dInicio As Date = Data
            ' With HoraInicio "09:30", the parsed text is the day as dd/mm/yyyy followed by "
            ' 09:30", giving that day at 9:30; parsing follows the current culture, so day and
            ' month are read in the order it expects.
            Date.TryParse(MilaLia.Core.Extensions.Dates.To_ddmmyyyy_ZeroPadded(Data) & " " & HoraInicio, dInicio)
            Return dInicio
        End Function

        Public Function DataTermo() As Date
            Dim dTermo As Date = Data
            Date.TryParse(MilaLia.Core.Extensions.Dates.To_ddmmyyyy_ZeroPadded(Data) & " " & HoraTermo, dTermo)
            Return dTermo
        End Function

        Public Sub New(ByVal pkProfessorAgenda As Integer, ByVal fkTurma As Integer, ByVal fkProfessor As Integer, ByVal fkDisciplina As Integer, ByVal descricao As String, ByVal data As Date, ByVal horaInicio As String, ByVal horaTermo As String, ByVal disciplina As String, ByVal createdOn As Date)
            Me.Pk_ProfessorAgenda = pkProfessorAgenda
            Me.Fk_Turma = fkTurma
            Me.Fk_Professor = fkProfessor
            Me.Fk_Disciplina = fkDisciplina
            Me.Descricao = descricao
            Me.Data = data
            ' The stored hour texts are what Helper.ListarHora returns, not the raw arguments, and
            ' DataInicio and DataTermo parse those stored texts.
            Me.HoraInicio = Helper.ListarHora(horaInicio)
            Me.HoraTermo = Helper.ListarHora(horaTermo)
            Me.Disciplina = disciplina
            Me.CreatedOn = createdOn
        End Sub
    End Class

    Public Class Horario

        Public Property Dia As Date
        Public Property HoraInicio As String
        Public Property HoraTermo As String
        Public Property NumeroTurno As Integer '(1, 2, 3, etc.) -> servirá para mostrar a hora nas aulas
        Public Property FK_Professor As Integer
        Public Property FK_Turma As Integer
        Public Property FK_Disciplina As Integer
        Public Property Professor As String
        Public Property Disciplina As String
        Public Property DisciplinaExtenso As String
        Public Property Sala As String
        Public Property Ano As String
        Public Property Turma As String

#Region "Gestão de Professores"

        Public ReadOnly Property HasBout As Boolean
            Get
                Return _HasBout
            End Get
        End Property
        Private _HasBout As Boolean

        ''' <summary>
        ''' With Disciplina "MAT", Sala "A1" and NumeroTurno 2, this gives "MAT (A1)" while _HasBout
        ''' is False and "MAT (T2) (A1)" when it is True; FormatWith fills the placeholders like
        ''' String.Format.
        ''' </summary>
        Public Function Celula() As String
            Dim t As String = "{0}{1} ({2})"
            Dim b As String = " (T{0})"


            Return t.FormatWith(Disciplina, If(Not _HasBout, "", b.FormatWith(NumeroTurno)), Sala)
        End Function

#End Region

        Public Function DataInicio() As Date

            Dim dInicio As String

            dInicio = MilaLia.Core.Extensions.Dates.To_ddmmyyyy_ZeroPadded(Dia)


            Return Date.Parse(dInicio & " " & HoraInicio)
        End Function

        Public Function DataTermo() As Date
            Dim dTermo As String

            dTermo = MilaLia.Core.Extensions.Dates.To_ddmmyyyy_ZeroPadded(Dia)

            Return Date.Parse(dTermo & " " & HoraTermo)
        End Function


        Public Sub New(ByVal dia As Date, ByVal horainicio As String, ByVal horatermo As String, ByVal numeroTurno As Integer, ByVal fkProfessor As Integer, ByVal fkTurma As Integer, ByVal fkDisciplina As Integer, ByVal disciplina As String, ByVal sala As String, ByVal professor As String, ByVal disciplinaExtenso As String, ByVal ano As String, ByVal turma As String)
            ' Only the day part of dia is kept, so Dia holds midnight and the hour lives only in
            ' HoraInicio and HoraTermo.
            Me.Dia = dia.Date
            Me.HoraInicio = Helper.ListarHora(horainicio)
            Me.HoraTermo = Helper.ListarHora(horatermo)
            Me.FK_Professor = fkProfessor
            Me.FK_Turma = fkTurma
            Me.FK_Disciplina = fkDisciplina
            Me.Disciplina = disciplina
            Me.NumeroTurno = numeroTurno
            Me.Professor = professor
            Me.DisciplinaExtenso = disciplinaExtenso
            Me.Ano = ano
            Me.Turma = turma
            Me.Sala = sala
        End Sub

    End Class

End Namespace
