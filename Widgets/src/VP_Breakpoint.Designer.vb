Partial Class VP_Breakpoint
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

    Friend WithEvents RadioButton_Always As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Condition As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_HitCount As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_HitCount As System.Windows.Forms.TextBox
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents Button_Help As System.Windows.Forms.Button
    Friend WithEvents TextBox_HitTrigger As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox_CondCompName As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_CondDataPort As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_CondPort As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_CondComparator As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox_CondValue As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox_HitComparator As System.Windows.Forms.ComboBox
    Friend WithEvents Button_HitReset As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.RadioButton_Always = New System.Windows.Forms.RadioButton
        Me.RadioButton_Condition = New System.Windows.Forms.RadioButton
        Me.RadioButton_HitCount = New System.Windows.Forms.RadioButton
        Me.ComboBox_CondCompName = New System.Windows.Forms.ComboBox
        Me.ComboBox_CondDataPort = New System.Windows.Forms.ComboBox
        Me.ComboBox_CondPort = New System.Windows.Forms.ComboBox
        Me.ComboBox_CondComparator = New System.Windows.Forms.ComboBox
        Me.TextBox_CondValue = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox_HitCount = New System.Windows.Forms.TextBox
        Me.ComboBox_HitComparator = New System.Windows.Forms.ComboBox
        Me.TextBox_HitTrigger = New System.Windows.Forms.TextBox
        Me.Button_HitReset = New System.Windows.Forms.Button
        Me.Button_OK = New System.Windows.Forms.Button
        Me.Button_Cancel = New System.Windows.Forms.Button
        Me.Button_Help = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'RadioButton_Always
        '
        Me.RadioButton_Always.Location = New System.Drawing.Point(8, 8)
        Me.RadioButton_Always.Name = "RadioButton_Always"
        Me.RadioButton_Always.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton_Always.TabIndex = 1
        Me.RadioButton_Always.Text = "Always break"
        '
        'RadioButton_Condition
        '
        Me.RadioButton_Condition.Location = New System.Drawing.Point(8, 56)
        Me.RadioButton_Condition.Name = "RadioButton_Condition"
        Me.RadioButton_Condition.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton_Condition.TabIndex = 2
        Me.RadioButton_Condition.Text = "Break on condition"
        '
        'RadioButton_HitCount
        '
        Me.RadioButton_HitCount.Location = New System.Drawing.Point(8, 136)
        Me.RadioButton_HitCount.Name = "RadioButton_HitCount"
        Me.RadioButton_HitCount.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton_HitCount.TabIndex = 8
        Me.RadioButton_HitCount.Text = "Break on hit count"
        '
        'ComboBox_CondCompName
        '
        Me.ComboBox_CondCompName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_CondCompName.Location = New System.Drawing.Point(25, 87)
        Me.ComboBox_CondCompName.Name = "ComboBox_CondCompName"
        Me.ComboBox_CondCompName.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox_CondCompName.Sorted = True
        Me.ComboBox_CondCompName.TabIndex = 3
        '
        'ComboBox_CondDataPort
        '
        Me.ComboBox_CondDataPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_CondDataPort.Items.AddRange(New Object() {DATAPORT_INPUT, DATAPORT_OUTPUT})
        Me.ComboBox_CondDataPort.Location = New System.Drawing.Point(150, 87)
        Me.ComboBox_CondDataPort.Name = "ComboBox_CondDataPort"
        Me.ComboBox_CondDataPort.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox_CondDataPort.TabIndex = 4
        '
        'ComboBox_CondPort
        '
        Me.ComboBox_CondPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_CondPort.Location = New System.Drawing.Point(275, 87)
        Me.ComboBox_CondPort.Name = "ComboBox_CondPort"
        Me.ComboBox_CondPort.Size = New System.Drawing.Size(56, 21)
        Me.ComboBox_CondPort.TabIndex = 5
        '
        'ComboBox_CondComparator
        '
        Me.ComboBox_CondComparator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_CondComparator.Items.AddRange(New Object() {HAS_CHANGED, "=", "<", "<=", ">", ">=", "<>"})
        Me.ComboBox_CondComparator.Location = New System.Drawing.Point(335, 87)
        Me.ComboBox_CondComparator.Name = "ComboBox_CondComparator"
        Me.ComboBox_CondComparator.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox_CondComparator.TabIndex = 6
        '
        'TextBox_CondValue
        '
        Me.TextBox_CondValue.Location = New System.Drawing.Point(461, 87)
        Me.TextBox_CondValue.Name = "TextBox_CondValue"
        Me.TextBox_CondValue.Size = New System.Drawing.Size(160, 20)
        Me.TextBox_CondValue.TabIndex = 7
        Me.TextBox_CondValue.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(23, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 23)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Hit count"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_HitCount
        '
        Me.TextBox_HitCount.Location = New System.Drawing.Point(80, 171)
        Me.TextBox_HitCount.Name = "TextBox_HitCount"
        Me.TextBox_HitCount.ReadOnly = True
        Me.TextBox_HitCount.Size = New System.Drawing.Size(72, 20)
        Me.TextBox_HitCount.TabIndex = 10
        Me.TextBox_HitCount.Text = ""
        '
        'ComboBox_HitComparator
        '
        Me.ComboBox_HitComparator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_HitComparator.Items.AddRange(New Object() {"=", "<", "<=", ">", ">=", "<>"})
        Me.ComboBox_HitComparator.Location = New System.Drawing.Point(158, 171)
        Me.ComboBox_HitComparator.Name = "ComboBox_HitComparator"
        Me.ComboBox_HitComparator.Size = New System.Drawing.Size(64, 21)
        Me.ComboBox_HitComparator.TabIndex = 11
        '
        'TextBox_HitTrigger
        '
        Me.TextBox_HitTrigger.Location = New System.Drawing.Point(226, 171)
        Me.TextBox_HitTrigger.Name = "TextBox_HitTrigger"
        Me.TextBox_HitTrigger.Size = New System.Drawing.Size(72, 20)
        Me.TextBox_HitTrigger.TabIndex = 12
        Me.TextBox_HitTrigger.Text = ""
        '
        'Button_HitReset
        '
        Me.Button_HitReset.Location = New System.Drawing.Point(304, 171)
        Me.Button_HitReset.Name = "Button_HitReset"
        Me.Button_HitReset.Size = New System.Drawing.Size(96, 23)
        Me.Button_HitReset.TabIndex = 13
        Me.Button_HitReset.Text = "Reset Hit Count"
        '
        'Button_OK
        '
        Me.Button_OK.Location = New System.Drawing.Point(198, 229)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.TabIndex = 14
        Me.Button_OK.Text = "OK"
        '
        'Button_Cancel
        '
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(278, 229)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.TabIndex = 15
        Me.Button_Cancel.Text = "Cancel"
        '
        'Button_Help
        '
        Me.Button_Help.Location = New System.Drawing.Point(358, 229)
        Me.Button_Help.Name = "Button_Help"
        Me.Button_Help.TabIndex = 16
        Me.Button_Help.Text = "Help"
        '
        'VP_Breakpoint
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(632, 260)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button_Help)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.Button_HitReset)
        Me.Controls.Add(Me.TextBox_HitTrigger)
        Me.Controls.Add(Me.TextBox_HitCount)
        Me.Controls.Add(Me.TextBox_CondValue)
        Me.Controls.Add(Me.ComboBox_HitComparator)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox_CondComparator)
        Me.Controls.Add(Me.ComboBox_CondPort)
        Me.Controls.Add(Me.ComboBox_CondDataPort)
        Me.Controls.Add(Me.ComboBox_CondCompName)
        Me.Controls.Add(Me.RadioButton_HitCount)
        Me.Controls.Add(Me.RadioButton_Condition)
        Me.Controls.Add(Me.RadioButton_Always)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "VP_Breakpoint"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Breakpoint"
        Me.ResumeLayout(False)

    End Sub

End Class
