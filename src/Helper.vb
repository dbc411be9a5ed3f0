Imports System.Configuration
Imports System.Globalization

Namespace EnumsEUteis

    Public Class Helper

        Private Shared ReadOnly FormatosHora As String() = {"H:mm", "H:mm:ss"}

        Private Shared Function LerHora(hora As String, ByRef resultado As Date) As Boolean
            Return Date.TryParseExact(hora.Trim(), FormatosHora, CultureInfo.InvariantCulture, DateTimeStyles.None, resultado)
        End Function

        ''' <summary>
        ''' The hour as HH:mm: "8:30" and "08:30:00" give "08:30". Empty text, and text that does
        ''' not read as an hour, is returned as it is.
        ''' </summary>
        Public Shared Function ListarHora(hora As String) As String
            Dim h As Date
            If String.IsNullOrEmpty(hora) OrElse Not LerHora(hora, h) Then Return hora
            Return h.ToString("HH:mm", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' "" when both are hours and the start is before the end; else each fault, one a line.
        ''' </summary>
        Public Shared Function GetClockError(inicio As String, termo As String) As String
            Dim hInicio, hTermo As Date
            Dim erros As New List(Of String)
            If Not LerHora(If(inicio, ""), hInicio) Then erros.Add("Hora de início incorreta.")
            If Not LerHora(If(termo, ""), hTermo) Then erros.Add("Hora de termo incorreta.")
            If erros.Count = 0 AndAlso hInicio >= hTermo Then erros.Add("A hora de início tem de ser anterior à hora de termo.")
            Return String.Join(vbNewLine, erros)
        End Function

        ''' <summary>
        ''' True when the host's configuration sets appSettings "Pais" to Angola; false where it is absent.
        ''' </summary>
        Public Shared Function IsAngola() As Boolean
            Return String.Equals(ConfigurationManager.AppSettings("Pais"), "Angola", StringComparison.OrdinalIgnoreCase)
        End Function

    End Class

End Namespace
