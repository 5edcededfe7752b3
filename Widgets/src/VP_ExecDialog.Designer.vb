Partial Class VP_ExecDialog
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_Build As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents TextBox_TargetPath As System.Windows.Forms.TextBox
    Friend WithEvents Button_Browser As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox_ProjectName As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_ExecName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Console As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Button_Build = New System.Windows.Forms.Button
        Me.Button_Cancel = New System.Windows.Forms.Button
        Me.TextBox_TargetPath = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button_Browser = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox_ProjectName = New System.Windows.Forms.TextBox
        Me.TextBox_ExecName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CheckBox_Console = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.SuspendLayout()
        '
        'Button_Build
        '
        Me.Button_Build.Location = New System.Drawing.Point(143, 200)
        Me.Button_Build.Name = "Button_Build"
        Me.Button_Build.TabIndex = 0
        Me.Button_Build.Text = "Build"
        '
        'Button_Cancel
        '
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(232, 200)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.TabIndex = 1
        Me.Button_Cancel.Text = "Cancel"
        '
        'TextBox_TargetPath
        '
        Me.TextBox_TargetPath.Location = New System.Drawing.Point(96, 111)
        Me.TextBox_TargetPath.Name = "TextBox_TargetPath"
        Me.TextBox_TargetPath.Size = New System.Drawing.Size(296, 20)
        Me.TextBox_TargetPath.TabIndex = 2
        Me.TextBox_TargetPath.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Project Path:"
        '
        'Button_Browser
        '
        Me.Button_Browser.Location = New System.Drawing.Point(400, 110)
        Me.Button_Browser.Name = "Button_Browser"
        Me.Button_Browser.Size = New System.Drawing.Size(24, 23)
        Me.Button_Browser.TabIndex = 4
        Me.Button_Browser.Text = "..."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 23)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Project Name:"
        '
        'TextBox_ProjectName
        '
        Me.TextBox_ProjectName.Location = New System.Drawing.Point(96, 64)
        Me.TextBox_ProjectName.Name = "TextBox_ProjectName"
        Me.TextBox_ProjectName.Size = New System.Drawing.Size(296, 20)
        Me.TextBox_ProjectName.TabIndex = 6
        Me.TextBox_ProjectName.Text = ""
        '
        'TextBox_ExecName
        '
        Me.TextBox_ExecName.Location = New System.Drawing.Point(96, 16)
        Me.TextBox_ExecName.Name = "TextBox_ExecName"
        Me.TextBox_ExecName.Size = New System.Drawing.Size(296, 20)
        Me.TextBox_ExecName.TabIndex = 8
        Me.TextBox_ExecName.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 22)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Exec Name:"
        '
        'CheckBox_Console
        '
        Me.CheckBox_Console.Location = New System.Drawing.Point(16, 161)
        Me.CheckBox_Console.Name = "CheckBox_Console"
        Me.CheckBox_Console.Size = New System.Drawing.Size(152, 16)
        Me.CheckBox_Console.TabIndex = 9
        Me.CheckBox_Console.Text = "Create Console Window"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(8, 144)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(432, 44)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(8, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(432, 144)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        '
        'VP_ExecDialog
        '
        Me.AcceptButton = Me.Button_Build
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(448, 230)
        Me.ControlBox = False
        Me.Controls.Add(Me.CheckBox_Console)
        Me.Controls.Add(Me.TextBox_ExecName)
        Me.Controls.Add(Me.TextBox_ProjectName)
        Me.Controls.Add(Me.TextBox_TargetPath)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button_Browser)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_Build)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VP_ExecDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Generate Executable"
        Me.ResumeLayout(False)

    End Sub

End Class
