' Stand-in for the Visual WebGUI framework (Gizmox.WebGUI.Forms), which no registry serves:
' its controls and forms are the Windows Forms ones, with the members that the module's files
' call. Style-only members (CustomTemplate, BorderColor, BorderWidth, AllowDrag, ...) only keep
' their value. The enums take the Windows Forms values, so the designers' values pass straight on.
Imports System.Drawing
Imports WF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    Public Enum BorderStyle
        None = 0
        FixedSingle = 1
        Solid = 3
    End Enum

    Public Enum DockStyle
        Top = 1
        Right = 4
    End Enum

    <Flags>
    Public Enum AnchorStyles
        Top = 1
        Bottom = 2
        Left = 4
        Right = 8
    End Enum

    Public Enum Day
        Monday = 0
        Sunday = 6
    End Enum

    Public Enum ScrollBars
        Vertical = 2
    End Enum

    Public Enum ComboBoxStyle
        DropDownList = 2
    End Enum

    Public Enum SelectionMode
        MultiExtended = 3
    End Enum

    Public Enum FormBorderStyle
        None = 0
        FixedToolWindow = 5
    End Enum

    Public Enum FormStartPosition
        CenterScreen = 1
    End Enum

    Public Enum ImageLayout
        Stretch = 3
    End Enum

    Public NotInheritable Class Cursors
        Public Shared ReadOnly Property Arrow As WF.Cursor = WF.Cursors.Arrow
        Public Shared ReadOnly Property Hand As WF.Cursor = WF.Cursors.Hand
    End Class

    Public Class BorderColor
        Public ReadOnly Color As Color

        Public Sub New(color As Color)
            Me.Color = color
        End Sub
    End Class

    Public Class BorderWidth
        Public ReadOnly Widths As Integer()

        Public Sub New(ParamArray widths As Integer())
            Me.Widths = widths
        End Sub
    End Class

    Public Class SelectionRange
        Public ReadOnly Start As Date
        Public ReadOnly [End] As Date

        Public Sub New(start As Date, [end] As Date)
            Me.Start = start
            Me.End = [end]
        End Sub
    End Class

    Friend Module Borders
        Friend Function ToWinForms(value As BorderStyle) As WF.BorderStyle
            Return If(value = BorderStyle.None, WF.BorderStyle.None, WF.BorderStyle.FixedSingle)
        End Function
    End Module

    Public Class Form
        Inherits WF.Form
        Public Property BorderColor As BorderColor
        Public Property BorderStyle As BorderStyle
        Public Property BorderWidth As BorderWidth
        Public Property CustomTemplate As String

        ''' <summary>The designers' Size is the room for the controls, under any title bar.</summary>
        Public Shadows Property Size As Size
            Get
                Return ClientSize
            End Get
            Set(value As Size)
                ClientSize = value
            End Set
        End Property

        ''' <summary>Shows the form modally, as ShowDialog does, and returns when it closes.</summary>
        Public Sub ShowPopup()
            ShowDialog()
        End Sub
    End Class

    Public Class UserControl
        Inherits WF.UserControl
    End Class

    Public Class Panel
        Inherits WF.Panel
        Public Property BorderColor As BorderColor
        Public Property BorderWidth As BorderWidth
        Public Property CustomTemplate As String

        Public Shadows WriteOnly Property BorderStyle As BorderStyle
            Set(value As BorderStyle)
                MyBase.BorderStyle = ToWinForms(value)
            End Set
        End Property
    End Class

    Public Class Label
        Inherits WF.Label
        Public Property BorderColor As BorderColor
    End Class

    Public Class Button
        Inherits WF.Button
        Public Property CustomTemplate As String
    End Class

    Public Class TextBox
        Inherits WF.TextBox
        Public Property AllowDrag As Boolean
        Public Property BorderColor As BorderColor

        Public Shadows WriteOnly Property BorderStyle As BorderStyle
            Set(value As BorderStyle)
                MyBase.BorderStyle = ToWinForms(value)
            End Set
        End Property
    End Class

    Public Class ComboBox
        Inherits WF.ComboBox
        Public Property AllowDrag As Boolean
        Public Property BorderColor As BorderColor
        Public Property BorderStyle As BorderStyle
        Public Property CustomTemplate As String
    End Class

    Public Class ListBox
        Inherits WF.ListBox
        Public Property BorderColor As BorderColor
        Public Property CustomTemplate As String
    End Class

    ''' <summary>Value is the selected day; ValueChanged is raised whenever it changes, also from code.</summary>
    Public Class MonthCalendar
        Inherits WF.MonthCalendar
        Public Property BorderColor As BorderColor
        Public Property BorderStyle As BorderStyle

        Public Event ValueChanged As EventHandler

        Public Sub New()
            ' Mono draws no days in the default font, nor in some sizes of a plain one.
            Font = New Font(FontFamily.GenericSansSerif, 8.0F)
        End Sub

        Public Property Value As Date
            Get
                Return SelectionStart
            End Get
            Set(value As Date)
                SetDate(value)
            End Set
        End Property

        Public Shadows WriteOnly Property SelectionRange As SelectionRange
            Set(value As SelectionRange)
                MyBase.SelectionRange = New WF.SelectionRange(value.Start, value.End)
            End Set
        End Property

        Protected Overrides Sub OnDateChanged(e As WF.DateRangeEventArgs)
            MyBase.OnDateChanged(e)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class ToolTip
        Inherits WF.ToolTip
    End Class

    Public Class Timer
        Inherits WF.Timer
    End Class

End Namespace
