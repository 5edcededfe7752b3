Partial Public Class VP_BreakpointList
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

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader_Comp As System.Windows.Forms.ColumnHeader
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader_BreakpointType As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button_DisableAll As System.Windows.Forms.Button
    Friend WithEvents Button_DeleteAll As System.Windows.Forms.Button
    Friend WithEvents Panel_Buttons As System.Windows.Forms.Panel
    Friend WithEvents Panel_ListView As System.Windows.Forms.Panel
    Friend WithEvents Button_Delete As System.Windows.Forms.Button
    Friend WithEvents Button_Disable As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(VP_BreakpointList))
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader_Comp = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader_BreakpointType = New System.Windows.Forms.ColumnHeader()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel_Buttons = New System.Windows.Forms.Panel()
        Me.Button_Delete = New System.Windows.Forms.Button()
        Me.Button_Disable = New System.Windows.Forms.Button()
        Me.Button_DeleteAll = New System.Windows.Forms.Button()
        Me.Button_DisableAll = New System.Windows.Forms.Button()
        Me.Panel_ListView = New System.Windows.Forms.Panel()
        Me.Panel_Buttons.SuspendLayout()
        Me.Panel_ListView.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader_Comp, Me.ColumnHeader_BreakpointType})
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(600, 198)
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.TabIndex = 2
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader_Comp
        '
        Me.ColumnHeader_Comp.Text = "Component"
        Me.ColumnHeader_Comp.Width = 250
        '
        'ColumnHeader_BreakpointType
        '
        Me.ColumnHeader_BreakpointType.Text = "Breakpoint Type"
        Me.ColumnHeader_BreakpointType.Width = 345
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Panel_Buttons
        '
        Me.Panel_Buttons.Controls.Add(Me.Button_Delete)
        Me.Panel_Buttons.Controls.Add(Me.Button_Disable)
        Me.Panel_Buttons.Controls.Add(Me.Button_DeleteAll)
        Me.Panel_Buttons.Controls.Add(Me.Button_DisableAll)
        Me.Panel_Buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_Buttons.Location = New System.Drawing.Point(0, 152)
        Me.Panel_Buttons.Name = "Panel_Buttons"
        Me.Panel_Buttons.Size = New System.Drawing.Size(600, 46)
        Me.Panel_Buttons.TabIndex = 3
        '
        'Button_Delete
        '
        Me.Button_Delete.Location = New System.Drawing.Point(222, 13)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.TabIndex = 5
        Me.Button_Delete.Text = "Delete"
        '
        'Button_Disable
        '
        Me.Button_Disable.Location = New System.Drawing.Point(142, 13)
        Me.Button_Disable.Name = "Button_Disable"
        Me.Button_Disable.TabIndex = 4
        Me.Button_Disable.Text = "Disable"
        '
        'Button_DeleteAll
        '
        Me.Button_DeleteAll.Location = New System.Drawing.Point(382, 13)
        Me.Button_DeleteAll.Name = "Button_DeleteAll"
        Me.Button_DeleteAll.TabIndex = 7
        Me.Button_DeleteAll.Text = "Delete All"
        '
        'Button_DisableAll
        '
        Me.Button_DisableAll.Location = New System.Drawing.Point(302, 13)
        Me.Button_DisableAll.Name = "Button_DisableAll"
        Me.Button_DisableAll.TabIndex = 6
        Me.Button_DisableAll.Text = "Disable All"
        '
        'Panel_ListView
        '
        Me.Panel_ListView.Controls.Add(Me.ListView1)
        Me.Panel_ListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_ListView.Location = New System.Drawing.Point(0, 0)
        Me.Panel_ListView.Name = "Panel_ListView"
        Me.Panel_ListView.Size = New System.Drawing.Size(600, 198)
        Me.Panel_ListView.TabIndex = 1
        '
        'VP_BreakpointList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(600, 198)
        Me.Controls.Add(Me.Panel_Buttons)
        Me.Controls.Add(Me.Panel_ListView)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "VP_BreakpointList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Breakpoints"
        Me.Panel_Buttons.ResumeLayout(False)
        Me.Panel_ListView.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
