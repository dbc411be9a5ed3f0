' Replaces the maker's controls library Componentes: WarningOnDirty and the ComboBox AddItem
' extension, with the members that the module calls.
Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports Gizmox.WebGUI.Forms
Imports WF = System.Windows.Forms

Namespace Componentes

    ''' <summary>
    ''' While enabled, a change in an input control of the container marks the warning control as
    ''' dirty: the dirty template and a visible colour, until SetOriginalWarningControlTemplate.
    ''' </summary>
    Public Class WarningOnDirty
        Public Const DirtyTemplate As String = "WarningOnDirty"

        Private _enabled As Boolean
        Private _control As Button
        Private _template As String
        Private _color As Color

        Public Sub SetWarningsToEnableTo(value As Boolean)
            _enabled = value
        End Sub

        Public Sub SetWarningControl(control As Button)
            _control = control
            _template = control.CustomTemplate
            _color = control.BackColor
        End Sub

        Public Sub SetOriginalWarningControlTemplate()
            If _control Is Nothing Then Return
            _control.CustomTemplate = _template
            _control.BackColor = _color
        End Sub

        Public Sub SetControlsToHandlerWhenDirty(container As WF.Control)
            For Each c As WF.Control In container.Controls
                If TypeOf c Is WF.TextBox OrElse TypeOf c Is WF.ComboBox Then AddHandler c.TextChanged, AddressOf Changed
                If TypeOf c Is WF.ComboBox Then AddHandler CType(c, WF.ComboBox).SelectedIndexChanged, AddressOf Changed
                SetControlsToHandlerWhenDirty(c)
            Next
        End Sub

        Private Sub Changed(sender As Object, e As EventArgs)
            If Not _enabled OrElse _control Is Nothing Then Return
            _control.CustomTemplate = DirtyTemplate
            _control.BackColor = Color.Orange
        End Sub
    End Class

    Public Module ComboBoxExtensions
        <Extension>
        Public Sub AddItem(cmb As ComboBox, item As Object)
            cmb.Items.Add(item)
        End Sub
    End Module

End Namespace
