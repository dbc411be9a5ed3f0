' Replaces the maker's library MilaLia.Core (extensions and web base classes) and the host's
' MilaLia.ModuleContext, with the members that the module calls.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports Gizmox.WebGUI.Forms

Namespace MilaLia.Core.Extensions

    Public Module Dates
        ''' <summary>The day as dd/MM/yyyy, whatever the culture's date separator.</summary>
        <Extension>
        Public Function To_ddmmyyyy_ZeroPadded(d As Date) As String
            Return d.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
        End Function
    End Module

    Public Module Strings
        ''' <summary>True when the text reads as a date in the current culture.</summary>
        <Extension>
        Public Function IsDate(s As String) As Boolean
            Return Date.TryParse(s, New Date())
        End Function
    End Module

    Public Module Enums
        ''' <summary>The text of the member's Description attribute, or its name where it has none.</summary>
        <Extension>
        Public Function GetDescription(value As [Enum]) As String
            Dim field = value.GetType().GetField(value.ToString())
            Dim attribute = CType(System.Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute)), DescriptionAttribute)
            Return If(attribute Is Nothing, value.ToString(), attribute.Description)
        End Function
    End Module

    Public Module ComboBoxes
        <Extension>
        Public Sub SetDataSource(cmb As ComboBox, table As DataTable, valueMember As String, displayMember As String)
            cmb.ValueMember = valueMember
            cmb.DisplayMember = displayMember
            cmb.DataSource = table
        End Sub

        ''' <summary>
        ''' True when a SelectedValueChanged handler should skip: SelectedValue is not a T, as
        ''' while a data source binds, or, with skipDefault, it is T's default value.
        ''' </summary>
        <Extension>
        Public Function SkipSelectedValueChanged(Of T)(cmb As ComboBox, skipDefault As Boolean) As Boolean
            If Not TypeOf cmb.SelectedValue Is T Then Return True
            Return skipDefault AndAlso CType(cmb.SelectedValue, T).Equals(Nothing)
        End Function
    End Module

End Namespace

Namespace MilaLia.Core.Web

    Public Class UserControlBase
        Inherits UserControl

        Public ReadOnly Property IsInDesignMode As Boolean
            Get
                Return DesignMode OrElse LicenseManager.UsageMode = LicenseUsageMode.Designtime
            End Get
        End Property
    End Class

    Public Class FormBase
        Inherits Form
    End Class

    Public Class ScrollablePanel
        Inherits Panel

        Public Property HorizontalScrollVisible As Boolean
        Public Property VerticalScrollVisible As Boolean
        Private _scrollY As Integer

        ''' <summary>Scrolls now, and again once shown where this runs before.</summary>
        Public Sub ScrollVerticallyTo(y As Integer)
            _scrollY = y
            AutoScrollPosition = New System.Drawing.Point(-AutoScrollPosition.X, y)
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            BeginInvoke(New Action(Sub() ScrollVerticallyTo(_scrollY)))
        End Sub
    End Class

End Namespace

Namespace MilaLia

    ''' <summary>What the host hands a module: the user's session and the screen's header.</summary>
    Public Class ModuleContext
        Public Property UserSession As New UserSession
        Public Property Header As New Header
    End Class

    Public Class UserSession
        ''' <summary>The year in which the school year starts (2013 for 2013/2014).</summary>
        Public Property AnoLetivo As Integer
    End Class

    Public Class Header
        Public Property IDTurma As Integer
        Public Property IDProfessor As Integer
        Public Property IDDisciplina As Integer
        Public Property NomeDisciplina As String
        Public Property NomeProfessor As String
    End Class

End Namespace
