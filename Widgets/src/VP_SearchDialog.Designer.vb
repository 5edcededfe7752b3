Partial Class VP_SearchDialog

	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents Cancel As System.Windows.Forms.Button
	Friend WithEvents Search As System.Windows.Forms.Button
	Friend WithEvents Replace As System.Windows.Forms.Button
	Friend WithEvents ReplaceAll As System.Windows.Forms.Button

	Friend WithEvents ListView As System.Windows.Forms.ListView
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents TextBox_Replace As System.Windows.Forms.TextBox
	Friend WithEvents TextBox_Search As System.Windows.Forms.TextBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents CheckBox_MatchCase As System.Windows.Forms.CheckBox
	Friend WithEvents ComboBox_PortType As System.Windows.Forms.ComboBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.Cancel = New System.Windows.Forms.Button
		Me.Search = New System.Windows.Forms.Button
		Me.Replace = New System.Windows.Forms.Button
		Me.ReplaceAll = New System.Windows.Forms.Button
		Me.ListView = New System.Windows.Forms.ListView
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.TextBox_Replace = New System.Windows.Forms.TextBox
		Me.TextBox_Search = New System.Windows.Forms.TextBox
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.CheckBox_MatchCase = New System.Windows.Forms.CheckBox
		Me.ComboBox_PortType = New System.Windows.Forms.ComboBox
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.SuspendLayout()
		'
		'Cancel
		'
		Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Cancel.Location = New System.Drawing.Point(323, 311)
		Me.Cancel.Name = "Cancel"
		Me.Cancel.TabIndex = 9
		Me.Cancel.Text = "Cancel"
		'
		'Search
		'
		Me.Search.Location = New System.Drawing.Point(83, 311)
		Me.Search.Name = "Search"
		Me.Search.TabIndex = 6
		Me.Search.Text = "Search"
		'
		'Replace
		'
		Me.Replace.Location = New System.Drawing.Point(163, 311)
		Me.Replace.Name = "Replace"
		Me.Replace.TabIndex = 7
		Me.Replace.Text = "Replace"
		'
		'ReplaceAll
		'
		Me.ReplaceAll.Location = New System.Drawing.Point(243, 311)
		Me.ReplaceAll.Name = "ReplaceAll"
		Me.ReplaceAll.TabIndex = 8
		Me.ReplaceAll.Text = "Replace All"
		'
		'ListView
		'
		Me.ListView.AutoArrange = False
		Me.ListView.FullRowSelect = True
		Me.ListView.HideSelection = False
		Me.ListView.Location = New System.Drawing.Point(8, 79)
		Me.ListView.MultiSelect = False
		Me.ListView.Name = "ListView"
		Me.ListView.Size = New System.Drawing.Size(464, 224)
		Me.ListView.Sorting = System.Windows.Forms.SortOrder.Ascending
		Me.ListView.TabIndex = 5
		Me.ListView.View = System.Windows.Forms.View.Details
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.Label2)
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Controls.Add(Me.TextBox_Replace)
		Me.GroupBox1.Controls.Add(Me.TextBox_Search)
		Me.GroupBox1.Location = New System.Drawing.Point(8, 2)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(352, 72)
		Me.GroupBox1.TabIndex = 15
		Me.GroupBox1.TabStop = False
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(7, 39)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(56, 23)
		Me.Label2.TabIndex = 16
		Me.Label2.Text = "Replace:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label1
		'
		Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label1.Location = New System.Drawing.Point(7, 13)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(56, 23)
		Me.Label1.TabIndex = 15
		Me.Label1.Text = "Search:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TextBox_Replace
		'
		Me.TextBox_Replace.Location = New System.Drawing.Point(62, 42)
		Me.TextBox_Replace.Name = "TextBox_Replace"
		Me.TextBox_Replace.Size = New System.Drawing.Size(278, 20)
		Me.TextBox_Replace.TabIndex = 2
		Me.TextBox_Replace.Text = ""
		'
		'TextBox_Search
		'
		Me.TextBox_Search.Location = New System.Drawing.Point(62, 15)
		Me.TextBox_Search.Name = "TextBox_Search"
		Me.TextBox_Search.Size = New System.Drawing.Size(278, 20)
		Me.TextBox_Search.TabIndex = 1
		Me.TextBox_Search.Text = ""
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.CheckBox_MatchCase)
		Me.GroupBox2.Controls.Add(Me.ComboBox_PortType)
		Me.GroupBox2.Location = New System.Drawing.Point(368, 2)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(104, 72)
		Me.GroupBox2.TabIndex = 16
		Me.GroupBox2.TabStop = False
		'
		'CheckBox_MatchCase
		'
		Me.CheckBox_MatchCase.Checked = True
		Me.CheckBox_MatchCase.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckBox_MatchCase.Location = New System.Drawing.Point(9, 41)
		Me.CheckBox_MatchCase.Name = "CheckBox_MatchCase"
		Me.CheckBox_MatchCase.Size = New System.Drawing.Size(87, 24)
		Me.CheckBox_MatchCase.TabIndex = 4
		Me.CheckBox_MatchCase.Text = "Match case"
		'
		'ComboBox_PortType
		'
		Me.ComboBox_PortType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboBox_PortType.Items.AddRange(New Object() {"Data In Port", "Data Out Port"})
		Me.ComboBox_PortType.Location = New System.Drawing.Point(8, 15)
		Me.ComboBox_PortType.Name = "ComboBox_PortType"
		Me.ComboBox_PortType.Size = New System.Drawing.Size(88, 21)
		Me.ComboBox_PortType.TabIndex = 3
		'
		'VP_SearchDialog
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.Cancel
		Me.ClientSize = New System.Drawing.Size(482, 342)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.ListView)
		Me.Controls.Add(Me.ReplaceAll)
		Me.Controls.Add(Me.Replace)
		Me.Controls.Add(Me.Cancel)
		Me.Controls.Add(Me.Search)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.Name = "VP_SearchDialog"
		Me.ShowInTaskbar = False
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Search/Replace"
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
