Partial Class VP_ProcessPortPanel
	Inherits System.Windows.Forms.Form

	Friend WithEvents Panel As System.Windows.Forms.Panel
	Friend WithEvents Label_Desc As System.Windows.Forms.Label
	Friend WithEvents Label_Name As System.Windows.Forms.Label
	Friend WithEvents Label_PortID As System.Windows.Forms.Label
	Friend WithEvents Button_OK As System.Windows.Forms.Button
	Friend WithEvents Button_Cancel As System.Windows.Forms.Button

	Private components As System.ComponentModel.IContainer

       ''' <summary>
       ''' Clean up any resources being used.
       ''' </summary>
       Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
           If disposing Then
               If Not (components Is Nothing) Then
                   components.Dispose()
               End If
           End If
           MyBase.Dispose(disposing)
       End Sub

       '
       ' Required method for Designer support - do not modify
       ' the contents of this method with the code editor.
       '
       <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
           Me.Panel = New System.Windows.Forms.Panel
           Me.Label_PortID = New System.Windows.Forms.Label
           Me.Label_Desc = New System.Windows.Forms.Label
           Me.Label_Name = New System.Windows.Forms.Label
           Me.Button_OK = New System.Windows.Forms.Button
           Me.Button_Cancel = New System.Windows.Forms.Button
           Me.Panel.SuspendLayout()
           Me.SuspendLayout()
           '
           'Panel
           '
           Me.Panel.AutoScroll = True
           Me.Panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
           Me.Panel.Controls.Add(Me.Label_PortID)
           Me.Panel.Controls.Add(Me.Label_Desc)
           Me.Panel.Controls.Add(Me.Label_Name)
           Me.Panel.Location = New System.Drawing.Point(6, 5)
           Me.Panel.Name = "Panel"
           Me.Panel.Size = New System.Drawing.Size(DEF_PANEL_WIDTH, DEL_PANEL_HEIGHT)
           Me.Panel.TabIndex = 0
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
           'Label_Desc
           '
           Me.Label_Desc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
           Me.Label_Desc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.Label_Desc.Location = New System.Drawing.Point(140, 3)
           Me.Label_Desc.Name = "Label_Desc"
           Me.Label_Desc.Size = New System.Drawing.Size(DEF_DESC_SIZE, 23)
           Me.Label_Desc.TabIndex = 11
           Me.Label_Desc.Text = "Description"
           Me.Label_Desc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
           'Button_OK
           '
           Me.Button_OK.DialogResult = System.Windows.Forms.DialogResult.OK
           Me.Button_OK.Location = New System.Drawing.Point(155, 195)
           Me.Button_OK.Name = "Button_OK"
           Me.Button_OK.TabIndex = 1
           Me.Button_OK.Text = "OK"
           '
           'Button_Cancel
           '
           Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
           Me.Button_Cancel.Location = New System.Drawing.Point(235, 195)
           Me.Button_Cancel.Name = "Button_Cancel"
           Me.Button_Cancel.TabIndex = 2
           Me.Button_Cancel.Text = "Cancel"
           '
           'VP_ProcessPortPanel
           '
           Me.AcceptButton = Me.Button_OK
           Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
           Me.CancelButton = Me.Button_Cancel
           Me.ClientSize = New System.Drawing.Size(466, 224)
           Me.Controls.Add(Me.Button_Cancel)
           Me.Controls.Add(Me.Button_OK)
           Me.Controls.Add(Me.Panel)
           Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
           Me.MaximizeBox = False
           Me.MinimizeBox = False
           Me.Name = "VP_ProcessPortPanel"
           Me.ShowInTaskbar = False
           Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
           Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
           Me.Text = "Process Port Viewer"
           Me.Panel.ResumeLayout(False)
           Me.ResumeLayout(False)

       End Sub

End Class
