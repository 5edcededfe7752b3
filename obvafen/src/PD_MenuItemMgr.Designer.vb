Partial Class PD_MenuItemMgr
    Inherits PD_WidgetMgr

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_MenuItem_Text As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_MenuItem_Visible As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_MenuItem_Enabled As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_MenuItem_Checked As System.Windows.Forms.CheckBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_MenuItem_ShowShortCut As System.Windows.Forms.CheckBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_MenuItem_ShortCut As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Button_MenuItem_Add As System.Windows.Forms.Button
    Friend WithEvents Button_MenuItem_AddChild As System.Windows.Forms.Button
    Friend WithEvents Button_MenuItem_MoveLeft As System.Windows.Forms.Button
    Friend WithEvents Button_MenuItem_Delete As System.Windows.Forms.Button
    Friend WithEvents Button_MenuItem_MoveRight As System.Windows.Forms.Button
    Friend WithEvents TreeView_MenuItems As System.Windows.Forms.TreeView
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button_MenuItem_MoveRight = New System.Windows.Forms.Button()
        Me.Button_MenuItem_Delete = New System.Windows.Forms.Button()
        Me.Button_MenuItem_MoveLeft = New System.Windows.Forms.Button()
        Me.Button_MenuItem_AddChild = New System.Windows.Forms.Button()
        Me.Button_MenuItem_Add = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ComboBox_MenuItem_ShortCut = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.CheckBox_MenuItem_ShowShortCut = New System.Windows.Forms.CheckBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.CheckBox_MenuItem_Checked = New System.Windows.Forms.CheckBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.CheckBox_MenuItem_Visible = New System.Windows.Forms.CheckBox()
        Me.CheckBox_MenuItem_Enabled = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox_MenuItem_Text = New System.Windows.Forms.TextBox()
        Me.TreeView_MenuItems = New System.Windows.Forms.TreeView()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.Panel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel
        '
        Me.Panel.AutoScroll = True
        Me.Panel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel.Controls.Add(Me.GroupBox1)
        Me.Panel.Location = New System.Drawing.Point(8, 3)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(400, 269)
        Me.Panel.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button_MenuItem_MoveRight)
        Me.GroupBox1.Controls.Add(Me.Button_MenuItem_Delete)
        Me.GroupBox1.Controls.Add(Me.Button_MenuItem_MoveLeft)
        Me.GroupBox1.Controls.Add(Me.Button_MenuItem_AddChild)
        Me.GroupBox1.Controls.Add(Me.Button_MenuItem_Add)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.TreeView_MenuItems)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 248)
        Me.GroupBox1.TabIndex = 134
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Menu Items"
        '
        'Button_MenuItem_MoveRight
        '
        Me.Button_MenuItem_MoveRight.Location = New System.Drawing.Point(323, 218)
        Me.Button_MenuItem_MoveRight.Name = "Button_MenuItem_MoveRight"
        Me.Button_MenuItem_MoveRight.Size = New System.Drawing.Size(24, 23)
        Me.Button_MenuItem_MoveRight.TabIndex = 42
        Me.Button_MenuItem_MoveRight.Text = ">"
        '
        'Button_MenuItem_Delete
        '
        Me.Button_MenuItem_Delete.Location = New System.Drawing.Point(199, 218)
        Me.Button_MenuItem_Delete.Name = "Button_MenuItem_Delete"
        Me.Button_MenuItem_Delete.Size = New System.Drawing.Size(88, 23)
        Me.Button_MenuItem_Delete.TabIndex = 40
        Me.Button_MenuItem_Delete.Text = "Delete"
        '
        'Button_MenuItem_MoveLeft
        '
        Me.Button_MenuItem_MoveLeft.Location = New System.Drawing.Point(293, 218)
        Me.Button_MenuItem_MoveLeft.Name = "Button_MenuItem_MoveLeft"
        Me.Button_MenuItem_MoveLeft.Size = New System.Drawing.Size(24, 23)
        Me.Button_MenuItem_MoveLeft.TabIndex = 41
        Me.Button_MenuItem_MoveLeft.Text = "<"
        '
        'Button_MenuItem_AddChild
        '
        Me.Button_MenuItem_AddChild.Location = New System.Drawing.Point(105, 218)
        Me.Button_MenuItem_AddChild.Name = "Button_MenuItem_AddChild"
        Me.Button_MenuItem_AddChild.Size = New System.Drawing.Size(88, 23)
        Me.Button_MenuItem_AddChild.TabIndex = 39
        Me.Button_MenuItem_AddChild.Text = "Add SubMenu"
        '
        'Button_MenuItem_Add
        '
        Me.Button_MenuItem_Add.Location = New System.Drawing.Point(11, 218)
        Me.Button_MenuItem_Add.Name = "Button_MenuItem_Add"
        Me.Button_MenuItem_Add.Size = New System.Drawing.Size(88, 23)
        Me.Button_MenuItem_Add.TabIndex = 38
        Me.Button_MenuItem_Add.Text = "Add"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ComboBox_MenuItem_ShortCut)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.CheckBox_MenuItem_ShowShortCut)
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.CheckBox_MenuItem_Checked)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.CheckBox_MenuItem_Visible)
        Me.GroupBox2.Controls.Add(Me.CheckBox_MenuItem_Enabled)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.TextBox_MenuItem_Text)
        Me.GroupBox2.Location = New System.Drawing.Point(176, 19)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(176, 192)
        Me.GroupBox2.TabIndex = 134
        Me.GroupBox2.TabStop = False
        '
        'ComboBox_MenuItem_ShortCut
        '
        Me.ComboBox_MenuItem_ShortCut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_MenuItem_ShortCut.Items.AddRange(New Object() {"None", "Ins", "Del", "F1", "F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", "F10", "F11", "F12", "ShiftIns", "ShiftDel", "ShiftF1", "ShiftF2", "ShiftF3", "ShiftF4", "ShiftF5", "ShiftF6", "ShiftF7", "ShiftF8", "ShiftF9", "ShiftF10", "ShiftF11", "ShiftF12", "CtrlIns", "CtrlDel", "Ctrl0", "Ctrl1", "Ctrl2", "Ctrl3", "Ctrl4", "Ctrl5", "Ctrl6", "Ctrl7", "Ctrl8", "Ctrl9", "CtrlA", "CtrlB", "CtrlC", "CtrlD", "CtrlE", "CtrlF", "CtrlG", "CtrlH", "CtrlI", "CtrlJ", "CtrlK", "CtrlL", "CtrlM", "CtrlN", "CtrlO", "CtrlP", "CtrlQ", "CtrlR", "CtrlS", "CtrlT", "CtrlU", "CtrlV", "CtrlW", "CtrlX", "CtrlY", "CtrlZ", "CtrlF1", "CtrlF2", "CtrlF3", "CtrlF4", "CtrlF5", "CtrlF6", "CtrlF7", "CtrlF8", "CtrlF9", "CtrlF10", "CtrlF11", "CtrlF12", "CtrlShift0", "CtrlShift1", "CtrlShift2", "CtrlShift3", "CtrlShift4", "CtrlShift5", "CtrlShift6", "CtrlShift7", "CtrlShift8", "CtrlShift9", "CtrlShiftA", "CtrlShiftB", "CtrlShiftC", "CtrlShiftD", "CtrlShiftE", "CtrlShiftF", "CtrlShiftG", "CtrlShiftH", "CtrlShiftI", "CtrlShiftJ", "CtrlShiftK", "CtrlShiftL", "CtrlShiftM", "CtrlShiftN", "CtrlShiftO", "CtrlShiftP", "CtrlShiftQ", "CtrlShiftR", "CtrlShiftS", "CtrlShiftT", "CtrlShiftU", "CtrlShiftV", "CtrlShiftW", "CtrlShiftX", "CtrlShiftY", "CtrlShiftZ", "CtrlShiftF1", "CtrlShiftF2", "CtrlShiftF3", "CtrlShiftF4", "CtrlShiftF5", "CtrlShiftF6", "CtrlShiftF7", "CtrlShiftF8", "CtrlShiftF9", "CtrlShiftF10", "CtrlShiftF11", "CtrlShiftF12", "AltBksp", "Alt0", "Alt1", "Alt2", "Alt3", "Alt4", "Alt5", "Alt6", "Alt7", "Alt8", "Alt9", "AltF1", "AltF2", "AltF3", "AltF4", "AltF5", "AltF6", "AltF7", "AltF8", "AltF9", "AltF10", "AltF11", "AltF12"})
        Me.ComboBox_MenuItem_ShortCut.Location = New System.Drawing.Point(64, 43)
        Me.ComboBox_MenuItem_ShortCut.Name = "ComboBox_MenuItem_ShortCut"
        Me.ComboBox_MenuItem_ShortCut.Size = New System.Drawing.Size(104, 21)
        Me.ComboBox_MenuItem_ShortCut.TabIndex = 33
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(9, 42)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(56, 23)
        Me.Label32.TabIndex = 86
        Me.Label32.Text = "Shortcut:"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBox_MenuItem_ShowShortCut
        '
        Me.CheckBox_MenuItem_ShowShortCut.Checked = True
        Me.CheckBox_MenuItem_ShowShortCut.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_MenuItem_ShowShortCut.Location = New System.Drawing.Point(64, 74)
        Me.CheckBox_MenuItem_ShowShortCut.Name = "CheckBox_MenuItem_ShowShortCut"
        Me.CheckBox_MenuItem_ShowShortCut.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox_MenuItem_ShowShortCut.TabIndex = 34
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(9, 72)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(56, 23)
        Me.Label31.TabIndex = 84
        Me.Label31.Text = "Show Shortcut:"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckBox_MenuItem_Checked
        '
        Me.CheckBox_MenuItem_Checked.Location = New System.Drawing.Point(64, 104)
        Me.CheckBox_MenuItem_Checked.Name = "CheckBox_MenuItem_Checked"
        Me.CheckBox_MenuItem_Checked.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox_MenuItem_Checked.TabIndex = 35
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(9, 104)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(56, 23)
        Me.Label29.TabIndex = 82
        Me.Label29.Text = "Checked:"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBox_MenuItem_Visible
        '
        Me.CheckBox_MenuItem_Visible.Checked = True
        Me.CheckBox_MenuItem_Visible.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_MenuItem_Visible.Location = New System.Drawing.Point(64, 161)
        Me.CheckBox_MenuItem_Visible.Name = "CheckBox_MenuItem_Visible"
        Me.CheckBox_MenuItem_Visible.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox_MenuItem_Visible.TabIndex = 37
        '
        'CheckBox_MenuItem_Enabled
        '
        Me.CheckBox_MenuItem_Enabled.Checked = True
        Me.CheckBox_MenuItem_Enabled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_MenuItem_Enabled.Location = New System.Drawing.Point(64, 133)
        Me.CheckBox_MenuItem_Enabled.Name = "CheckBox_MenuItem_Enabled"
        Me.CheckBox_MenuItem_Enabled.Size = New System.Drawing.Size(16, 24)
        Me.CheckBox_MenuItem_Enabled.TabIndex = 36
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(9, 161)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(56, 23)
        Me.Label18.TabIndex = 80
        Me.Label18.Text = "Visible:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(9, 132)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 23)
        Me.Label13.TabIndex = 79
        Me.Label13.Text = "Enabled:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(9, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(48, 23)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Text:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox_MenuItem_Text
        '
        Me.TextBox_MenuItem_Text.Location = New System.Drawing.Point(64, 16)
        Me.TextBox_MenuItem_Text.Name = "TextBox_MenuItem_Text"
        Me.TextBox_MenuItem_Text.Size = New System.Drawing.Size(104, 20)
        Me.TextBox_MenuItem_Text.TabIndex = 32
        Me.TextBox_MenuItem_Text.Text = ""
        '
        'TreeView_MenuItems
        '
        Me.TreeView_MenuItems.FullRowSelect = True
        Me.TreeView_MenuItems.HideSelection = False
        Me.TreeView_MenuItems.ImageIndex = -1
        Me.TreeView_MenuItems.Location = New System.Drawing.Point(8, 24)
        Me.TreeView_MenuItems.Name = "TreeView_MenuItems"
        Me.TreeView_MenuItems.SelectedImageIndex = -1
        Me.TreeView_MenuItems.Size = New System.Drawing.Size(160, 187)
        Me.TreeView_MenuItems.TabIndex = 31
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(209, 279)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.TabIndex = 45
        Me.Cancel.Text = "Cancel"
        '
        'OK
        '
        Me.OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK.Location = New System.Drawing.Point(129, 279)
        Me.OK.Name = "OK"
        Me.OK.TabIndex = 43
        Me.OK.Text = "OK"
        '
        'PD_MenuItemMgr
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(416, 312)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Panel)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PD_MenuItemMgr"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Menu Items Property Page"
        Me.Panel.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
