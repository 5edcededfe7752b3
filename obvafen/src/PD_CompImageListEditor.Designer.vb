Partial Class PD_CompImageListEditor
	Inherits PD_CompBasePropEditor
#Region "Windows Form Designer generated code "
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

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel = New System.Windows.Forms.Panel()
        Me.ComboBox_Service = New System.Windows.Forms.ComboBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox_ImageSizeY = New System.Windows.Forms.TextBox()
        Me.TextBox_ImageSizeX = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button_ImageCollection_Add = New System.Windows.Forms.Button()
        Me.Button_ImageCollection_Delete = New System.Windows.Forms.Button()
        Me.Button_ImageCollection_MoveRight = New System.Windows.Forms.Button()
        Me.Button_ImageCollection_MoveLeft = New System.Windows.Forms.Button()
        Me.TreeView_ImageCollection = New System.Windows.Forms.TreeView()
        Me.TextBox_Vendor = New System.Windows.Forms.TextBox()
        Me.TextBox_Type = New System.Windows.Forms.TextBox()
        Me.TextBox_Desc = New System.Windows.Forms.TextBox()
        Me.TextBox_Name = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Browser_Label = New System.Windows.Forms.Label()
        Me.Label_Desc = New System.Windows.Forms.Label()
        Me.Label_Value = New System.Windows.Forms.Label()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.Panel.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel
        '
        Me.Panel.AutoScroll = True
        Me.Panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel.Controls.Add(Me.ComboBox_Service)
        Me.Panel.Controls.Add(Me.TextBox8)
        Me.Panel.Controls.Add(Me.TextBox7)
        Me.Panel.Controls.Add(Me.TextBox_ImageSizeY)
        Me.Panel.Controls.Add(Me.TextBox_ImageSizeX)
        Me.Panel.Controls.Add(Me.TextBox6)
        Me.Panel.Controls.Add(Me.TextBox5)
        Me.Panel.Controls.Add(Me.GroupBox4)
        Me.Panel.Controls.Add(Me.TextBox_Vendor)
        Me.Panel.Controls.Add(Me.TextBox_Type)
        Me.Panel.Controls.Add(Me.TextBox_Desc)
        Me.Panel.Controls.Add(Me.TextBox_Name)
        Me.Panel.Controls.Add(Me.TextBox4)
        Me.Panel.Controls.Add(Me.TextBox3)
        Me.Panel.Controls.Add(Me.TextBox2)
        Me.Panel.Controls.Add(Me.TextBox1)
        Me.Panel.Controls.Add(Me.Browser_Label)
        Me.Panel.Controls.Add(Me.Label_Desc)
        Me.Panel.Controls.Add(Me.Label_Value)
        Me.Panel.Location = New System.Drawing.Point(18, 8)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(598, 288)
        Me.Panel.TabIndex = 1
        '
        'ComboBox_Service
        '
        Me.ComboBox_Service.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Service.Location = New System.Drawing.Point(248, 111)
        Me.ComboBox_Service.Name = "ComboBox_Service"
        Me.ComboBox_Service.Size = New System.Drawing.Size(288, 21)
        Me.ComboBox_Service.Sorted = True
        Me.ComboBox_Service.TabIndex = 147
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(8, 111)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.Size = New System.Drawing.Size(232, 20)
        Me.TextBox8.TabIndex = 146
        Me.TextBox8.Text = "Active service"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(8, 186)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ReadOnly = True
        Me.TextBox7.Size = New System.Drawing.Size(232, 20)
        Me.TextBox7.TabIndex = 140
        Me.TextBox7.Text = "Images"
        '
        'TextBox_ImageSizeY
        '
        Me.TextBox_ImageSizeY.Location = New System.Drawing.Point(248, 161)
        Me.TextBox_ImageSizeY.Name = "TextBox_ImageSizeY"
        Me.TextBox_ImageSizeY.Size = New System.Drawing.Size(288, 20)
        Me.TextBox_ImageSizeY.TabIndex = 139
        Me.TextBox_ImageSizeY.Text = ""
        '
        'TextBox_ImageSizeX
        '
        Me.TextBox_ImageSizeX.Location = New System.Drawing.Point(248, 136)
        Me.TextBox_ImageSizeX.Name = "TextBox_ImageSizeX"
        Me.TextBox_ImageSizeX.Size = New System.Drawing.Size(288, 20)
        Me.TextBox_ImageSizeX.TabIndex = 138
        Me.TextBox_ImageSizeX.Text = ""
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(8, 161)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(232, 20)
        Me.TextBox6.TabIndex = 137
        Me.TextBox6.Text = "Image Size Y"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(8, 136)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(232, 20)
        Me.TextBox5.TabIndex = 136
        Me.TextBox5.Text = "Image Size X"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button_ImageCollection_Add)
        Me.GroupBox4.Controls.Add(Me.Button_ImageCollection_Delete)
        Me.GroupBox4.Controls.Add(Me.Button_ImageCollection_MoveRight)
        Me.GroupBox4.Controls.Add(Me.Button_ImageCollection_MoveLeft)
        Me.GroupBox4.Controls.Add(Me.TreeView_ImageCollection)
        Me.GroupBox4.Location = New System.Drawing.Point(248, 180)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(288, 212)
        Me.GroupBox4.TabIndex = 135
        Me.GroupBox4.TabStop = False
        '
        'Button_ImageCollection_Add
        '
        Me.Button_ImageCollection_Add.Location = New System.Drawing.Point(22, 183)
        Me.Button_ImageCollection_Add.Name = "Button_ImageCollection_Add"
        Me.Button_ImageCollection_Add.Size = New System.Drawing.Size(88, 23)
        Me.Button_ImageCollection_Add.TabIndex = 50
        Me.Button_ImageCollection_Add.Text = "Add"
        '
        'Button_ImageCollection_Delete
        '
        Me.Button_ImageCollection_Delete.Location = New System.Drawing.Point(116, 183)
        Me.Button_ImageCollection_Delete.Name = "Button_ImageCollection_Delete"
        Me.Button_ImageCollection_Delete.Size = New System.Drawing.Size(88, 23)
        Me.Button_ImageCollection_Delete.TabIndex = 51
        Me.Button_ImageCollection_Delete.Text = "Delete"
        '
        'Button_ImageCollection_MoveRight
        '
        Me.Button_ImageCollection_MoveRight.Location = New System.Drawing.Point(240, 183)
        Me.Button_ImageCollection_MoveRight.Name = "Button_ImageCollection_MoveRight"
        Me.Button_ImageCollection_MoveRight.Size = New System.Drawing.Size(24, 23)
        Me.Button_ImageCollection_MoveRight.TabIndex = 53
        Me.Button_ImageCollection_MoveRight.Text = ">"
        '
        'Button_ImageCollection_MoveLeft
        '
        Me.Button_ImageCollection_MoveLeft.Location = New System.Drawing.Point(210, 183)
        Me.Button_ImageCollection_MoveLeft.Name = "Button_ImageCollection_MoveLeft"
        Me.Button_ImageCollection_MoveLeft.Size = New System.Drawing.Size(24, 23)
        Me.Button_ImageCollection_MoveLeft.TabIndex = 52
        Me.Button_ImageCollection_MoveLeft.Text = "<"
        '
        'TreeView_ImageCollection
        '
        Me.TreeView_ImageCollection.FullRowSelect = True
        Me.TreeView_ImageCollection.HideSelection = False
        Me.TreeView_ImageCollection.ImageIndex = -1
        Me.TreeView_ImageCollection.Location = New System.Drawing.Point(7, 13)
        Me.TreeView_ImageCollection.Name = "TreeView_ImageCollection"
        Me.TreeView_ImageCollection.SelectedImageIndex = -1
        Me.TreeView_ImageCollection.Size = New System.Drawing.Size(272, 163)
        Me.TreeView_ImageCollection.TabIndex = 49
        '
        'TextBox_Vendor
        '
        Me.TextBox_Vendor.Enabled = False
        Me.TextBox_Vendor.Location = New System.Drawing.Point(248, 111)
        Me.TextBox_Vendor.Name = "TextBox_Vendor"
        Me.TextBox_Vendor.ReadOnly = True
        Me.TextBox_Vendor.Size = New System.Drawing.Size(288, 20)
        Me.TextBox_Vendor.TabIndex = 21
        Me.TextBox_Vendor.Text = "QuaviVik"
        Me.TextBox_Vendor.Visible = False
        '
        'TextBox_Type
        '
        Me.TextBox_Type.Location = New System.Drawing.Point(248, 86)
        Me.TextBox_Type.Name = "TextBox_Type"
        Me.TextBox_Type.ReadOnly = True
        Me.TextBox_Type.Size = New System.Drawing.Size(288, 20)
        Me.TextBox_Type.TabIndex = 20
        Me.TextBox_Type.Text = "Image List"
        '
        'TextBox_Desc
        '
        Me.TextBox_Desc.Location = New System.Drawing.Point(248, 61)
        Me.TextBox_Desc.Name = "TextBox_Desc"
        Me.TextBox_Desc.Size = New System.Drawing.Size(288, 20)
        Me.TextBox_Desc.TabIndex = 19
        Me.TextBox_Desc.Text = ""
        '
        'TextBox_Name
        '
        Me.TextBox_Name.Location = New System.Drawing.Point(248, 36)
        Me.TextBox_Name.Name = "TextBox_Name"
        Me.TextBox_Name.Size = New System.Drawing.Size(288, 20)
        Me.TextBox_Name.TabIndex = 18
        Me.TextBox_Name.Text = ""
        '
        'TextBox4
        '
        Me.TextBox4.Enabled = False
        Me.TextBox4.Location = New System.Drawing.Point(8, 111)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(232, 20)
        Me.TextBox4.TabIndex = 17
        Me.TextBox4.Text = "Vendor"
        Me.TextBox4.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(8, 86)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(232, 20)
        Me.TextBox3.TabIndex = 16
        Me.TextBox3.Text = "Component Type"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(8, 61)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(232, 20)
        Me.TextBox2.TabIndex = 15
        Me.TextBox2.Text = "Component Description"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(8, 36)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(232, 20)
        Me.TextBox1.TabIndex = 14
        Me.TextBox1.Text = "Component Name"
        '
        'Browser_Label
        '
        Me.Browser_Label.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Browser_Label.Location = New System.Drawing.Point(544, 6)
        Me.Browser_Label.Name = "Browser_Label"
        Me.Browser_Label.Size = New System.Drawing.Size(24, 23)
        Me.Browser_Label.TabIndex = 13
        Me.Browser_Label.Text = "..."
        Me.Browser_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Desc
        '
        Me.Label_Desc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Desc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Desc.Location = New System.Drawing.Point(8, 6)
        Me.Label_Desc.Name = "Label_Desc"
        Me.Label_Desc.Size = New System.Drawing.Size(232, 23)
        Me.Label_Desc.TabIndex = 11
        Me.Label_Desc.Text = "Property"
        Me.Label_Desc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Value
        '
        Me.Label_Value.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label_Value.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Value.Location = New System.Drawing.Point(248, 6)
        Me.Label_Value.Name = "Label_Value"
        Me.Label_Value.Size = New System.Drawing.Size(288, 23)
        Me.Label_Value.TabIndex = 10
        Me.Label_Value.Text = "Value"
        Me.Label_Value.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(325, 305)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.TabIndex = 4
        Me.Cancel.Text = "Cancel"
        '
        'OK
        '
        Me.OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK.Location = New System.Drawing.Point(229, 305)
        Me.OK.Name = "OK"
        Me.OK.TabIndex = 3
        Me.OK.Text = "OK"
        '
        'PD_CompImageListEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(632, 336)
        Me.ControlBox = False
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Panel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "PD_CompImageListEditor"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Component Properties"
        Me.Panel.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents Panel As System.Windows.Forms.Panel
	Friend WithEvents Label_Desc As System.Windows.Forms.Label
	Friend WithEvents Label_Value As System.Windows.Forms.Label
	Friend WithEvents Cancel As System.Windows.Forms.Button
	Friend WithEvents OK As System.Windows.Forms.Button
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox_Name As System.Windows.Forms.TextBox
	Friend WithEvents TextBox_Desc As System.Windows.Forms.TextBox
	Friend WithEvents TextBox_Type As System.Windows.Forms.TextBox
	Friend WithEvents TextBox_Vendor As System.Windows.Forms.TextBox
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents TreeView_ImageCollection As System.Windows.Forms.TreeView
	Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox_ImageSizeX As System.Windows.Forms.TextBox
	Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
	Friend WithEvents Button_ImageCollection_Add As System.Windows.Forms.Button
	Friend WithEvents Button_ImageCollection_Delete As System.Windows.Forms.Button
	Friend WithEvents Button_ImageCollection_MoveLeft As System.Windows.Forms.Button
	Friend WithEvents Button_ImageCollection_MoveRight As System.Windows.Forms.Button
	Friend WithEvents Browser_Label As System.Windows.Forms.Label
	Friend WithEvents ComboBox_Service As System.Windows.Forms.ComboBox
	Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox_ImageSizeY As System.Windows.Forms.TextBox
#End Region 
End Class
