<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuAgenda
	Inherits MilaLia.Core.Web.UserControlBase

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.cmbMeses = New Gizmox.WebGUI.Forms.ComboBox()
		Me.lstMarcacoes = New Gizmox.WebGUI.Forms.ListBox()
		Me.mcData = New Gizmox.WebGUI.Forms.MonthCalendar()
		Me.spnlCalendario = New MilaLia.Core.Web.ScrollablePanel()
		Me.sbAgenda = New Gizmox.WebGUI.Forms.ScheduleBox()
		Me.sbHorario = New Gizmox.WebGUI.Forms.ScheduleBox()
		Me.lblData = New Gizmox.WebGUI.Forms.Label()
		Me.btnAdd = New Gizmox.WebGUI.Forms.Button()
		Me.cmAgenda = New Gizmox.WebGUI.Forms.ContextMenu()
		Me.cmDetalhes = New Gizmox.WebGUI.Forms.MenuItem()
		Me.cmEditar = New Gizmox.WebGUI.Forms.MenuItem()
		Me.cmEliminar = New Gizmox.WebGUI.Forms.MenuItem()
		Me.cmHorario = New Gizmox.WebGUI.Forms.ContextMenu()
		Me.cmConverter = New Gizmox.WebGUI.Forms.MenuItem()
		Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
		Dim Label1 As Gizmox.WebGUI.Forms.Label
		Dim Panel1 As Gizmox.WebGUI.Forms.Panel
		Dim PACimaDTP As Gizmox.WebGUI.Forms.Panel
		Dim Panel3 As Gizmox.WebGUI.Forms.Panel
		PACimaDTP = New Gizmox.WebGUI.Forms.Panel()
		Label1 = New Gizmox.WebGUI.Forms.Label()
		Panel1 = New Gizmox.WebGUI.Forms.Panel()
		Panel3 = New Gizmox.WebGUI.Forms.Panel()
		PACimaDTP.SuspendLayout()
		Panel1.SuspendLayout()
		Panel3.SuspendLayout()
		Me.spnlCalendario.SuspendLayout()
		Me.SuspendLayout()
		'
		'PACimaDTP
		'
		PACimaDTP.BackColor = System.Drawing.Color.White
		PACimaDTP.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.[Black])
		PACimaDTP.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
		PACimaDTP.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(0, 0, 0, 1)
		PACimaDTP.Controls.Add(Me.cmbMeses)
		PACimaDTP.ForeColor = System.Drawing.Color.White
		PACimaDTP.Location = New System.Drawing.Point(42, 17)
		PACimaDTP.Name = "PACimaDTP"
		PACimaDTP.Size = New System.Drawing.Size(158, 32)
		PACimaDTP.TabIndex = 0
		'
		'cmbMeses
		'
		Me.cmbMeses.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
		Me.cmbMeses.CustomTemplate = "TemporarioComboBox"
		Me.cmbMeses.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
		Me.cmbMeses.ForeColor = System.Drawing.Color.DimGray
		Me.cmbMeses.Location = New System.Drawing.Point(0, 5)
		Me.cmbMeses.Name = "cmbMeses"
		Me.cmbMeses.Size = New System.Drawing.Size(157, 21)
		Me.cmbMeses.TabIndex = 0
		'
		'Label1
		'
		Label1.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top
		Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Label1.Location = New System.Drawing.Point(39, 13)
		Label1.Name = "Label1"
		Label1.Size = New System.Drawing.Size(157, 18)
		Label1.TabIndex = 0
		Label1.Text = "Marcações do mês"
		Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Panel1
		'
		Panel1.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
		Panel1.Controls.Add(Me.lstMarcacoes)
		Panel1.Controls.Add(Label1)
		Panel1.Location = New System.Drawing.Point(16, 228)
		Panel1.Name = "Panel1"
		Panel1.Size = New System.Drawing.Size(234, 201)
		Panel1.TabIndex = 0
		'
		'lstMarcacoes
		'
		Me.lstMarcacoes.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top
		Me.lstMarcacoes.BackColor = System.Drawing.Color.White
		Me.lstMarcacoes.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(127, 157, 185))
		Me.lstMarcacoes.CustomTemplate = "already_styled"
		Me.lstMarcacoes.ForeColor = System.Drawing.Color.DimGray
		Me.lstMarcacoes.Location = New System.Drawing.Point(39, 32)
		Me.lstMarcacoes.Name = "lstMarcacoes"
		Me.lstMarcacoes.SelectionMode = Gizmox.WebGUI.Forms.SelectionMode.MultiExtended
		Me.lstMarcacoes.Size = New System.Drawing.Size(158, 147)
		Me.lstMarcacoes.TabIndex = 1
		'
		'Panel3
		'
		Panel3.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
		Panel3.Controls.Add(PACimaDTP)
		Panel3.Controls.Add(Me.mcData)
		Panel3.Location = New System.Drawing.Point(16, 35)
		Panel3.Name = "Panel3"
		Panel3.Size = New System.Drawing.Size(234, 189)
		Panel3.TabIndex = 0
		'
		'mcData
		'
		Me.mcData.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.[Black])
		Me.mcData.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
		Me.mcData.FirstDayOfWeek = Gizmox.WebGUI.Forms.[Day].Sunday
		Me.mcData.ForeColor = System.Drawing.Color.Gray
		Me.mcData.Location = New System.Drawing.Point(42, 18)
		Me.mcData.Name = "mcData"
		Me.mcData.SelectionEnd = New Date(2013, 3, 7, 0, 0, 0, 0)
		Me.mcData.SelectionRange = New Gizmox.WebGUI.Forms.SelectionRange(New Date(2013, 3, 7, 0, 0, 0, 0), New Date(2013, 3, 7, 0, 0, 0, 0))
		Me.mcData.SelectionStart = New Date(2013, 3, 7, 0, 0, 0, 0)
		Me.mcData.Size = New System.Drawing.Size(157, 155)
		Me.mcData.TabIndex = 0
		Me.mcData.Value = New Date(2013, 3, 7, 0, 0, 0, 0)
		'
		'spnlCalendario
		'
		Me.spnlCalendario.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
		Me.spnlCalendario.AutoScroll = True
		Me.spnlCalendario.Controls.Add(Me.sbAgenda)
		Me.spnlCalendario.Controls.Add(Me.sbHorario)
		Me.spnlCalendario.HorizontalScrollVisible = True
		Me.spnlCalendario.Location = New System.Drawing.Point(270, 35)
		Me.spnlCalendario.Name = "spnlCalendario"
		Me.spnlCalendario.Size = New System.Drawing.Size(710, 394)
		Me.spnlCalendario.TabIndex = 2
		Me.spnlCalendario.VerticalScrollVisible = True
		'
		'sbAgenda
		'
		Me.sbAgenda.DisplayMonthHeader = False
		Me.sbAgenda.FirstDate = New Date(2013, 1, 25, 10, 30, 40, 667)
		Me.sbAgenda.FirstDayOfWeek = Gizmox.WebGUI.Forms.[Day].Monday
		Me.sbAgenda.HourFormat = Gizmox.WebGUI.Forms.ScheduleBoxHourFormat.[Date]
		Me.sbAgenda.Location = New System.Drawing.Point(335, 0)
		Me.sbAgenda.Name = "sbAgenda"
		Me.sbAgenda.Size = New System.Drawing.Size(330, 1030)
		Me.sbAgenda.TabIndex = 0
		Me.sbAgenda.View = Gizmox.WebGUI.Forms.ScheduleBoxView.WorkWeek
		Me.sbAgenda.WorkEndHour = 22
		Me.sbAgenda.WorkStartHour = 8
		'
		'sbHorario
		'
		Me.sbHorario.DisplayMonthHeader = False
		Me.sbHorario.FirstDate = New Date(2013, 3, 7, 17, 6, 40, 687)
		Me.sbHorario.FirstDayOfWeek = Gizmox.WebGUI.Forms.[Day].Monday
		Me.sbHorario.HourFormat = Gizmox.WebGUI.Forms.ScheduleBoxHourFormat.[Date]
		Me.sbHorario.Location = New System.Drawing.Point(0, 0)
		Me.sbHorario.Name = "sbHorario"
		Me.sbHorario.Size = New System.Drawing.Size(330, 1030)
		Me.sbHorario.TabIndex = 0
		Me.sbHorario.View = Gizmox.WebGUI.Forms.ScheduleBoxView.WorkWeek
		Me.sbHorario.WorkEndHour = 22
		Me.sbHorario.WorkStartHour = 8
		'
		'lblData
		'
		Me.lblData.BackColor = System.Drawing.Color.FromArgb(213, 213, 213)
		Me.lblData.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
		Me.lblData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblData.Location = New System.Drawing.Point(0, 0)
		Me.lblData.Name = "lblData"
		Me.lblData.Size = New System.Drawing.Size(1000, 26)
		Me.lblData.TabIndex = 0
		Me.lblData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'btnAdd
		'
		Me.btnAdd.BackColor = System.Drawing.Color.White
		Me.btnAdd.CustomTemplate = "BtAdicionar_Style"
		Me.btnAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnAdd.ForeColor = System.Drawing.Color.Blue
		Me.btnAdd.Location = New System.Drawing.Point(941, 34)
		Me.btnAdd.Name = "btnAdd"
		Me.btnAdd.Size = New System.Drawing.Size(23, 25)
		Me.btnAdd.TabIndex = 3
		Me.btnAdd.Text = "+"
		Me.ToolTip1.SetToolTip(Me.btnAdd, "Nova Marcação")
		'
		'cmAgenda
		'
		Me.cmAgenda.MenuItems.AddRange(New Gizmox.WebGUI.Forms.MenuItem() {Me.cmDetalhes, Me.cmEditar, Me.cmEliminar})
		'
		'cmDetalhes
		'
		Me.cmDetalhes.Index = 0
		Me.cmDetalhes.Text = "Detalhes"
		'
		'cmEditar
		'
		Me.cmEditar.Index = 1
		Me.cmEditar.Text = "Editar"
		'
		'cmEliminar
		'
		Me.cmEliminar.Index = 2
		Me.cmEliminar.Text = "Eliminar"
		'
		'cmHorario
		'
		Me.cmHorario.MenuItems.AddRange(New Gizmox.WebGUI.Forms.MenuItem() {Me.cmConverter})
		'
		'cmConverter
		'
		Me.cmConverter.Index = 0
		Me.cmConverter.Text = "Inserir marcação"
		'
		'MenuAgenda
		'
		Me.BackColor = System.Drawing.Color.White
		Me.Controls.Add(Me.btnAdd)
		Me.Controls.Add(Me.spnlCalendario)
		Me.Controls.Add(Me.lblData)
		Me.Controls.Add(Panel3)
		Me.Controls.Add(Panel1)
		Me.Size = New System.Drawing.Size(1000, 465)
		PACimaDTP.ResumeLayout(False)
		Panel1.ResumeLayout(False)
		Panel3.ResumeLayout(False)
		Me.spnlCalendario.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Private WithEvents lstMarcacoes As Gizmox.WebGUI.Forms.ListBox
	Private WithEvents mcData As Gizmox.WebGUI.Forms.MonthCalendar
	Private WithEvents lblData As Gizmox.WebGUI.Forms.Label
	Private WithEvents sbAgenda As Gizmox.WebGUI.Forms.ScheduleBox
	Private WithEvents spnlCalendario As MilaLia.Core.Web.ScrollablePanel
	Private WithEvents cmDetalhes As Gizmox.WebGUI.Forms.MenuItem
    Private WithEvents cmEditar As Gizmox.WebGUI.Forms.MenuItem
	Private WithEvents cmEliminar As Gizmox.WebGUI.Forms.MenuItem
    Private WithEvents cmHorario As Gizmox.WebGUI.Forms.ContextMenu
    Private WithEvents sbHorario As Gizmox.WebGUI.Forms.ScheduleBox
    Private WithEvents cmbMeses As Gizmox.WebGUI.Forms.ComboBox
    Private WithEvents btnAdd As Gizmox.WebGUI.Forms.Button
    Private WithEvents cmAgenda As Gizmox.WebGUI.Forms.ContextMenu
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents cmConverter As Gizmox.WebGUI.Forms.MenuItem

End Class
