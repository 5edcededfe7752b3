Partial Public Class PD_CompPropEditor
  Inherits PD_CompBasePropEditor

#Region " Windows Form Designer generated code "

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

    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button


    Friend WithEvents Label_Desc As System.Windows.Forms.Label
    Friend WithEvents Label_Value As System.Windows.Forms.Label
    Friend WithEvents Label_Browser As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel = New System.Windows.Forms.Panel()
        Me.Label_Browser = New System.Windows.Forms.Label()
        Me.Label_Desc = New System.Windows.Forms.Label()
        Me.Label_Value = New System.Windows.Forms.Label()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel
        '
        Me.Panel.AutoScroll = True
        Me.Panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel.Controls.Add(Me.Label_Browser)
        Me.Panel.Controls.Add(Me.Label_Desc)
        Me.Panel.Controls.Add(Me.Label_Value)
        Me.Panel.Location = New System.Drawing.Point(6, 7)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(DEF_PANEL_WIDTH, DEL_PANEL_HEIGHT)
        Me.Panel.TabIndex = 0
        '
        'Label_Browser
        '
        Me.Label_Browser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Browser.Location = New System.Drawing.Point(539, 3)
        Me.Label_Browser.Name = "Label_Browser"
        Me.Label_Browser.Size = New System.Drawing.Size(24, 23)
        Me.Label_Browser.TabIndex = 13
        Me.Label_Browser.Text = "..."
        Me.Label_Browser.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Desc
        '
        Me.Label_Desc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Desc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Desc.Location = New System.Drawing.Point(3, 3)
        Me.Label_Desc.Name = "Label_Desc"
        Me.Label_Desc.Size = New System.Drawing.Size(DEL_PANEL_HEIGHT, 23)
        Me.Label_Desc.TabIndex = 11
        Me.Label_Desc.Text = "Property"
        Me.Label_Desc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Value
        '
        Me.Label_Value.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Value.Location = New System.Drawing.Point(243, 3)
        Me.Label_Value.Name = "Label_Value"
        Me.Label_Value.Size = New System.Drawing.Size(DEF_VALUE_SIZE, 23)
        Me.Label_Value.TabIndex = 10
        Me.Label_Value.Text = "Value"
        Me.Label_Value.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OK
        '
        Me.OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK.Location = New System.Drawing.Point(226, 246)
        Me.OK.Name = "OK"
        Me.OK.TabIndex = 1
        Me.OK.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(306, 246)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.TabIndex = 2
        Me.Cancel.Text = "Cancel"
        '
        'PD_CompPropEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(608, 278)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Panel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PD_CompPropEditor"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Component Properties"
        Me.Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
