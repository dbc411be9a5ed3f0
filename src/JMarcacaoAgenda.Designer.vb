<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JMarcacaoAgenda
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btGravar = New Gizmox.WebGUI.Forms.Button()
        Me.txtDescricao = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.cmbHoraInicio = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbHoraTermo = New Gizmox.WebGUI.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'btGravar
        '
        Me.btGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btGravar.BackColor = System.Drawing.Color.White
        Me.btGravar.CustomTemplate = "BtGravar_Style"
        Me.btGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravar.ForeColor = System.Drawing.Color.Blue
        Me.btGravar.Location = New System.Drawing.Point(415, 187)
        Me.btGravar.Name = "btGravar"
        Me.btGravar.Size = New System.Drawing.Size(23, 25)
        Me.btGravar.TabIndex = 4
        Me.btGravar.Text = "G"
        Me.ToolTip1.SetToolTip(Me.btGravar, "Gravar")
        '
        'txtDescricao
        '
        Me.txtDescricao.AllowDrag = False
        Me.txtDescricao.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.txtDescricao.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.None
        Me.txtDescricao.ForeColor = System.Drawing.Color.DimGray
        Me.txtDescricao.Location = New System.Drawing.Point(20, 105)
        Me.txtDescricao.MaxLength = 255
        Me.txtDescricao.Multiline = True
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtDescricao.Size = New System.Drawing.Size(391, 62)
        Me.txtDescricao.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(19, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 23)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Descrição: "
        '
        'cmbHoraInicio
        '
        Me.cmbHoraInicio.AllowDrag = False
        Me.cmbHoraInicio.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.cmbHoraInicio.FormattingEnabled = True
        Me.cmbHoraInicio.Location = New System.Drawing.Point(138, 48)
        Me.cmbHoraInicio.Name = "cmbHoraInicio"
        Me.cmbHoraInicio.Size = New System.Drawing.Size(80, 21)
        Me.cmbHoraInicio.TabIndex = 3
        '
        'cmbHoraTermo
        '
        Me.cmbHoraTermo.AllowDrag = False
        Me.cmbHoraTermo.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.cmbHoraTermo.FormattingEnabled = True
        Me.cmbHoraTermo.Location = New System.Drawing.Point(223, 48)
        Me.cmbHoraTermo.Name = "cmbHoraTermo"
        Me.cmbHoraTermo.Size = New System.Drawing.Size(80, 21)
        Me.cmbHoraTermo.TabIndex = 4
        '
        'JMarcacaoAgenda
        '
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Empty)
        Me.Controls.Add(Me.btGravar)
        Me.Controls.Add(Me.cmbHoraTermo)
        Me.Controls.Add(Me.cmbHoraInicio)
        Me.Controls.Add(Me.txtDescricao)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(437, 211)
        Me.Text = "Fazer marcações"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btGravar As Gizmox.WebGUI.Forms.Button
    Private WithEvents txtDescricao As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents cmbHoraInicio As Gizmox.WebGUI.Forms.ComboBox
    Private WithEvents cmbHoraTermo As Gizmox.WebGUI.Forms.ComboBox
End Class
