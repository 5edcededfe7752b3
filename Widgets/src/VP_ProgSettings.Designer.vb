Partial Class VP_ProgSettings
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

#Region " Member Controls "

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_StartDir As System.Windows.Forms.TextBox
    Friend WithEvents Button_BrowseStartDir As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox_CommandLineArgs As System.Windows.Forms.TextBox
    Friend WithEvents Button_BrowseCommandLineArgs As System.Windows.Forms.Button

#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox_StartDir = New System.Windows.Forms.TextBox
        Me.Button_BrowseStartDir = New System.Windows.Forms.Button
        Me.OK = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TextBox_CommandLineArgs = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button_BrowseCommandLineArgs = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Start Directory:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox_StartDir
        '
        Me.TextBox_StartDir.Location = New System.Drawing.Point(104, 18)
        Me.TextBox_StartDir.Name = "TextBox_StartDir"
        Me.TextBox_StartDir.Size = New System.Drawing.Size(232, 20)
        Me.TextBox_StartDir.TabIndex = 1
        Me.TextBox_StartDir.Text = ""
        '
        'Button_BrowseStartDir
        '
        Me.Button_BrowseStartDir.Location = New System.Drawing.Point(341, 17)
        Me.Button_BrowseStartDir.Name = "Button_BrowseStartDir"
        Me.Button_BrowseStartDir.TabIndex = 2
        Me.Button_BrowseStartDir.Text = "Browse"
        '
        'OK
        '
        Me.OK.Location = New System.Drawing.Point(135, 86)
        Me.OK.Name = "OK"
        Me.OK.TabIndex = 3
        Me.OK.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(223, 86)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.TabIndex = 4
        Me.Cancel.Text = "Cancel"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox_CommandLineArgs)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Button_BrowseCommandLineArgs)
        Me.GroupBox1.Controls.Add(Me.TextBox_StartDir)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Button_BrowseStartDir)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(424, 80)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'TextBox_CommandLineArgs
        '
        Me.TextBox_CommandLineArgs.Location = New System.Drawing.Point(104, 48)
        Me.TextBox_CommandLineArgs.Name = "TextBox_CommandLineArgs"
        Me.TextBox_CommandLineArgs.Size = New System.Drawing.Size(232, 20)
        Me.TextBox_CommandLineArgs.TabIndex = 4
        Me.TextBox_CommandLineArgs.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 23)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Command Args:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button_BrowseCommandLineArgs
        '
        Me.Button_BrowseCommandLineArgs.Location = New System.Drawing.Point(342, 47)
        Me.Button_BrowseCommandLineArgs.Name = "Button_BrowseCommandLineArgs"
        Me.Button_BrowseCommandLineArgs.TabIndex = 5
        Me.Button_BrowseCommandLineArgs.Text = "Browse"
        '
        'VP_ProgSettings
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(440, 118)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VP_ProgSettings"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Program Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
