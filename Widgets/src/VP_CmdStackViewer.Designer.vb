Partial Public Class VP_CmdStackViewer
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

    Friend WithEvents ListBox_CmdList As System.Windows.Forms.ListBox
    Friend WithEvents Button_UndoRedoCmd As System.Windows.Forms.Button
    Friend WithEvents Button_PurgeStack As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ListBox_CmdList = New System.Windows.Forms.ListBox()
        Me.Button_UndoRedoCmd = New System.Windows.Forms.Button()
        Me.Button_PurgeStack = New System.Windows.Forms.Button()
        Me.Button_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ListBox_CmdList
        '
        Me.ListBox_CmdList.HorizontalScrollbar = True
        Me.ListBox_CmdList.Location = New System.Drawing.Point(8, 8)
        Me.ListBox_CmdList.Name = "ListBox_CmdList"
        Me.ListBox_CmdList.Size = New System.Drawing.Size(312, 290)
        Me.ListBox_CmdList.TabIndex = 1
        '
        'Button_UndoRedoCmd
        '
        Me.Button_UndoRedoCmd.Location = New System.Drawing.Point(38, 304)
        Me.Button_UndoRedoCmd.Name = "Button_UndoRedoCmd"
        Me.Button_UndoRedoCmd.TabIndex = 2
        Me.Button_UndoRedoCmd.Text = "Undo/Redo"
        '
        'Button_PurgeStack
        '
        Me.Button_PurgeStack.Location = New System.Drawing.Point(126, 304)
        Me.Button_PurgeStack.Name = "Button_PurgeStack"
        Me.Button_PurgeStack.TabIndex = 3
        Me.Button_PurgeStack.Text = "Purge Stack"
        '
        'Button_Cancel
        '
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(214, 304)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.TabIndex = 4
        Me.Button_Cancel.Text = "Cancel"
        '
        'VP_CmdStackViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(328, 334)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_PurgeStack)
        Me.Controls.Add(Me.Button_UndoRedoCmd)
        Me.Controls.Add(Me.ListBox_CmdList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "VP_CmdStackViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Command Stack"
        Me.ResumeLayout(False)

    End Sub

End Class
