' Stand-in for Visual WebGUI's ScheduleBox and context menus, which have no twin in Windows
' Forms: a work week (Monday to Friday of the week of FirstDate, an hour a row, the whole day)
' that shows each event added with Events.Add as a block with its subject over its hours. A
' double-click on a block raises EventDoubleClick; a right-click shows the event's ContextMenu,
' and a click on one of its items raises MenuClick with that item and the event.
Imports System.Drawing
Imports WF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    Public Enum ScheduleBoxView
        WorkWeek
    End Enum

    Public Enum ScheduleBoxHourFormat
        [Date]
    End Enum

    Public Class ScheduleBox
        Inherits WF.Control

        Private Const HeaderHeight As Integer = 20
        Private Const HourColumnWidth As Integer = 36
        Private Const DaysShown As Integer = 5
        Private _firstDate As Date = Date.Today

        Public Property DisplayMonthHeader As Boolean
        Public Property FirstDayOfWeek As Day
        Public Property HourFormat As ScheduleBoxHourFormat
        Public Property View As ScheduleBoxView
        Public Property WorkStartHour As Integer
        Public Property WorkEndHour As Integer
        Public Shadows ReadOnly Property Events As ScheduleBoxEventCollection

        Public Event EventDoubleClick(sender As Object, e As ScheduleBoxEventArgs)
        Public Event MenuClick(sender As Object, e As MenuItemEventArgs)

        Public Class ScheduleBoxEventArgs
            Inherits EventArgs
            Public ReadOnly [Event] As ScheduleBoxEvent

            Public Sub New(ev As ScheduleBoxEvent)
                Me.Event = ev
            End Sub
        End Class

        Public Sub New()
            Events = New ScheduleBoxEventCollection(Me)
            BackColor = Color.White
            DoubleBuffered = True
        End Sub

        Public Property FirstDate As Date
            Get
                Return _firstDate
            End Get
            Set(value As Date)
                _firstDate = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        ''' <summary>The first day shown: the last FirstDayOfWeek on or before FirstDate.</summary>
        Private Function WeekStart() As Date
            ' Day counts from Monday = 0, DayOfWeek from Sunday = 0.
            Dim offset = (CInt(_firstDate.DayOfWeek) + 6 - CInt(FirstDayOfWeek)) Mod 7
            Return _firstDate.Date.AddDays(-offset)
        End Function

        Private ReadOnly Property HourHeight As Single
            Get
                Return (Height - HeaderHeight) / 24.0F
            End Get
        End Property

        Private ReadOnly Property DayWidth As Single
            Get
                Return (Width - HourColumnWidth) / CSng(DaysShown)
            End Get
        End Property

        Protected Overrides Sub OnLayout(e As WF.LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim first = WeekStart()
            For Each ev In Controls.OfType(Of ScheduleBoxEvent)()
                Dim dia = (ev.Start.Date - first).Days
                Dim top = HeaderHeight + ev.Start.TimeOfDay.TotalHours * HourHeight
                Dim bottom = HeaderHeight + ev.End.TimeOfDay.TotalHours * HourHeight
                ev.Visible = dia >= 0 AndAlso dia < DaysShown
                ev.Bounds = New Rectangle(CInt(HourColumnWidth + dia * DayWidth) + 1, CInt(top), CInt(DayWidth) - 2, CInt(Math.Max(bottom - top, 12)))
            Next
        End Sub

        Protected Overrides Sub OnPaint(e As WF.PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Dim first = WeekStart()
            For h = 0 To 23
                Dim y = HeaderHeight + h * HourHeight
                If h < WorkStartHour OrElse h >= WorkEndHour Then g.FillRectangle(Brushes.WhiteSmoke, HourColumnWidth, y, Width, HourHeight)
                g.DrawLine(Pens.Gainsboro, 0, y, Width, y)
                g.DrawString(h.ToString("00") & ":00", Font, Brushes.DimGray, 1, y + 1)
            Next
            For d = 0 To DaysShown - 1
                Dim x = HourColumnWidth + d * DayWidth
                g.DrawLine(Pens.Gainsboro, x, 0, x, Height)
                g.DrawString(first.AddDays(d).ToString("dd/MM"), Font, Brushes.Black, x + 2, 3)
            Next
        End Sub

        Friend Sub OnEventDoubleClick(ev As ScheduleBoxEvent)
            RaiseEvent EventDoubleClick(Me, New ScheduleBoxEventArgs(ev))
        End Sub

        Friend Sub OnMenuClick(e As MenuItemEventArgs)
            RaiseEvent MenuClick(Me, e)
        End Sub
    End Class

    Public Class ScheduleBoxEventCollection
        Private ReadOnly _box As ScheduleBox

        Friend Sub New(box As ScheduleBox)
            _box = box
        End Sub

        Public Function Add(subject As String, start As Date, [end] As Date) As ScheduleBoxEvent
            Dim ev As New ScheduleBoxEvent(subject, start, [end])
            _box.Controls.Add(ev)
            Return ev
        End Function

        Public Sub Clear()
            For Each ev In _box.Controls.OfType(Of ScheduleBoxEvent)().ToList()
                _box.Controls.Remove(ev)
                ev.Dispose()
            Next
        End Sub
    End Class

    Public Class ScheduleBoxEvent
        Inherits WF.Label

        Public ReadOnly Property Subject As String
        Public ReadOnly Property Start As Date
        Public ReadOnly Property [End] As Date

        Friend Sub New(subject As String, start As Date, [end] As Date)
            Me.Subject = subject
            Me.Start = start
            Me.End = [end]
            Text = subject
            BackColor = Color.LightSteelBlue
            BorderStyle = WF.BorderStyle.FixedSingle
        End Sub

        Public Shadows WriteOnly Property ContextMenu As ContextMenu
            Set(value As ContextMenu)
                ContextMenuStrip = value
            End Set
        End Property

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            CType(Parent, ScheduleBox).OnEventDoubleClick(Me)
        End Sub
    End Class

    Public Class ContextMenu
        Inherits WF.ContextMenuStrip

        Public ReadOnly Property MenuItems As WF.ToolStripItemCollection
            Get
                Return Items
            End Get
        End Property
    End Class

    Public Class MenuItem
        Inherits WF.ToolStripMenuItem

        ''' <summary>
        ''' Index here only keeps the value it is given and is not kept in step with the item's
        ''' place in the menu, unlike Windows Forms' MenuItem, whose Index is its position in the
        ''' parent menu's items.
        ''' </summary>
        Public Property Index As Integer

        Public Property Icon As Image
            Get
                Return Image
            End Get
            Set(value As Image)
                Image = value
            End Set
        End Property

        ''' <summary>An item of an event's menu raises the box's MenuClick with this item and that event.</summary>
        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Dim ev = TryCast(TryCast(Owner, WF.ContextMenuStrip)?.SourceControl, ScheduleBoxEvent)
            If ev IsNot Nothing Then CType(ev.Parent, ScheduleBox).OnMenuClick(New MenuItemEventArgs(Me, ev))
        End Sub
    End Class

    Public Class MenuItemEventArgs
        Inherits EventArgs
        Public ReadOnly MenuItem As MenuItem
        Public ReadOnly Member As Object

        Public Sub New(item As MenuItem, member As Object)
            Me.MenuItem = item
            Me.Member = member
        End Sub
    End Class

End Namespace
