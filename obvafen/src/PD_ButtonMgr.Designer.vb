Partial Class PD_ButtonMgr
    Inherits PD_WidgetMgr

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

    Friend WithEvents m_ImageListArr As System.Windows.Forms.ImageList

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PD_ButtonMgr))
        Me.m_ImageListArr = New System.Windows.Forms.ImageList(Me.components)
        Me.m_ImageListArr.ImageSize = New System.Drawing.Size(16, 16)
        Me.m_ImageListArr.ImageStream = CType(resources.GetObject("m_ImageListArr.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.m_ImageListArr.TransparentColor = System.Drawing.Color.Transparent
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(312, 350)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "PD_ButtonMgr"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Button Property Page"

    End Sub

End Class
