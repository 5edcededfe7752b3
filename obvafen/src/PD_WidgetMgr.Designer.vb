Partial Class PD_WidgetMgr
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        '
        'PD_WidgetMgr
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "PD_WidgetMgr"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen

    End Sub

End Class
