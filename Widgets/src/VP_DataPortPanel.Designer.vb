Partial Public Class VP_DataPortPanel
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents Label_Desc As System.Windows.Forms.Label
    Friend WithEvents Label_Value As System.Windows.Forms.Label
    Friend WithEvents Label_Type As System.Windows.Forms.Label
    Friend WithEvents Label_Name As System.Windows.Forms.Label
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents Label_Browser As System.Windows.Forms.Label
    Friend WithEvents Label_PortID As System.Windows.Forms.Label
    Friend WithEvents TextBox_Desc As System.Windows.Forms.TextBox
    Friend WithEvents Button_Update As System.Windows.Forms.Button
    Friend WithEvents TrackBar_Opacity As System.Windows.Forms.TrackBar
    Friend WithEvents Label_Opacity As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose( _
    ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(VP_DataPortPanel))
        Me.Panel = New System.Windows.Forms.Panel
        Me.Label_PortID = New System.Windows.Forms.Label
        Me.Label_Browser = New System.Windows.Forms.Label
        Me.Label_Desc = New System.Windows.Forms.Label
        Me.Label_Value = New System.Windows.Forms.Label
        Me.Label_Name = New System.Windows.Forms.Label
        Me.Label_Type = New System.Windows.Forms.Label
        Me.Button_OK = New System.Windows.Forms.Button
        Me.Button_Cancel = New System.Windows.Forms.Button
        Me.TextBox_Desc = New System.Windows.Forms.TextBox
        Me.Button_Update = New System.Windows.Forms.Button
        Me.TrackBar_Opacity = New System.Windows.Forms.TrackBar
        Me.Label_Opacity = New System.Windows.Forms.Label
        Me.Panel.SuspendLayout()
        CType(Me.TrackBar_Opacity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel
        '
        Me.Panel.AutoScroll = True
        Me.Panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel.Controls.Add(Me.Label_PortID)
        Me.Panel.Controls.Add(Me.Label_Browser)
        Me.Panel.Controls.Add(Me.Label_Desc)
        Me.Panel.Controls.Add(Me.Label_Value)
        Me.Panel.Controls.Add(Me.Label_Name)
        Me.Panel.Controls.Add(Me.Label_Type)
        Me.Panel.Location = New System.Drawing.Point(6, 5)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(454, 185)
        Me.Panel.TabIndex = 1
        '
        'Label_PortID
        '
        Me.Label_PortID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_PortID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_PortID.Location = New System.Drawing.Point(3, 3)
        Me.Label_PortID.Name = "Label_PortID"
        Me.Label_PortID.Size = New System.Drawing.Size(20, 23)
        Me.Label_PortID.TabIndex = 13
        Me.Label_PortID.Text = "#"
        Me.Label_PortID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Browser
        '
        Me.Label_Browser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Browser.Location = New System.Drawing.Point(409, 3)
        Me.Label_Browser.Name = "Label_Browser"
        Me.Label_Browser.Size = New System.Drawing.Size(24, 23)
        Me.Label_Browser.TabIndex = 12
        Me.Label_Browser.Text = "..."
        Me.Label_Browser.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Desc
        '
        Me.Label_Desc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Desc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Desc.Location = New System.Drawing.Point(435, 3)
        Me.Label_Desc.Name = "Label_Desc"
        Me.Label_Desc.Size = New System.Drawing.Size(251, 23)
        Me.Label_Desc.TabIndex = 11
        Me.Label_Desc.Text = "Description"
        Me.Label_Desc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_Desc.Visible = False
        '
        'Label_Value
        '
        Me.Label_Value.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Value.Location = New System.Drawing.Point(208, 3)
        Me.Label_Value.Name = "Label_Value"
        Me.Label_Value.Size = New System.Drawing.Size(199, 23)
        Me.Label_Value.TabIndex = 10
        Me.Label_Value.Text = "Value"
        Me.Label_Value.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Name
        '
        Me.Label_Name.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Name.Location = New System.Drawing.Point(25, 3)
        Me.Label_Name.Name = "Label_Name"
        Me.Label_Name.Size = New System.Drawing.Size(113, 23)
        Me.Label_Name.TabIndex = 8
        Me.Label_Name.Text = "Name"
        Me.Label_Name.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Type
        '
        Me.Label_Type.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Type.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Type.Location = New System.Drawing.Point(140, 3)
        Me.Label_Type.Name = "Label_Type"
        Me.Label_Type.Size = New System.Drawing.Size(66, 23)
        Me.Label_Type.TabIndex = 9
        Me.Label_Type.Text = "Type"
        Me.Label_Type.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button_OK
        '
        Me.Button_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_OK.Location = New System.Drawing.Point(113, 217)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.TabIndex = 3
        Me.Button_OK.Text = "OK"
        '
        'Button_Cancel
        '
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(273, 217)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.TabIndex = 5
        Me.Button_Cancel.Text = "Cancel"
        '
        'TextBox_Desc
        '
        Me.TextBox_Desc.Location = New System.Drawing.Point(6, 193)
        Me.TextBox_Desc.Name = "TextBox_Desc"
        Me.TextBox_Desc.ReadOnly = True
        Me.TextBox_Desc.Size = New System.Drawing.Size(454, 20)
        Me.TextBox_Desc.TabIndex = 2
        Me.TextBox_Desc.Text = ""
        '
        'Button_Update
        '
        Me.Button_Update.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_Update.Location = New System.Drawing.Point(193, 217)
        Me.Button_Update.Name = "Button_Update"
        Me.Button_Update.TabIndex = 4
        Me.Button_Update.Text = "Update"
        '
        'TrackBar_Opacity
        '
        Me.TrackBar_Opacity.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBar_Opacity.Location = New System.Drawing.Point(404, 383)
        Me.TrackBar_Opacity.Maximum = 100
        Me.TrackBar_Opacity.Minimum = 10
        Me.TrackBar_Opacity.Name = "TrackBar_Opacity"
        Me.TrackBar_Opacity.Size = New System.Drawing.Size(64, 45)
        Me.TrackBar_Opacity.TabIndex = 6
        Me.TrackBar_Opacity.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TrackBar_Opacity.Value = 100
        '
        'Label_Opacity
        '
        Me.Label_Opacity.Location = New System.Drawing.Point(360, 225)
        Me.Label_Opacity.Name = "Label_Opacity"
        Me.Label_Opacity.Size = New System.Drawing.Size(40, 16)
        Me.Label_Opacity.TabIndex = 7
        Me.Label_Opacity.Text = "100%"
        Me.Label_Opacity.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'VP_DataPortPanel
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(466, 246)
        Me.Controls.Add(Me.Label_Opacity)
        Me.Controls.Add(Me.TrackBar_Opacity)
        Me.Controls.Add(Me.Button_Update)
        Me.Controls.Add(Me.TextBox_Desc)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.Panel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "VP_DataPortPanel"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Argument Editor"
        Me.Panel.ResumeLayout(False)
        CType(Me.TrackBar_Opacity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
