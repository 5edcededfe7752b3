Public Class PD_EditBox
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region " Event Handlers "
    Private Sub formResized(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SizeChanged
        ' Me.Size includes the window frame, so the fixed margins below allow for the borders and
        ' title bar. nh is the horizontal centre, e.g. a width of 690 gives 345.
        Dim nh As Integer = Me.Size.Width / 2
        Dim dh As Integer = Me.Size.Height / 2

        ' Resize the target text box
        Me.TextBox.Width = Me.Size.Width - 26
        Me.TextBox.Height = Me.Size.Height - 82

        ' Move the OK/Cancel buttons into position
        Dim y As Integer = Me.TextBox.Location.Y + Me.TextBox.Height + 10
        ' The buttons sit 20 pixels either side of the centre.
        Me.OK.Location = New Point(nh - Me.OK.Size.Width - 20, y)
        Me.Cancel.Location = New Point(nh + 20, y)
        Me.Refresh()
    End Sub
#End Region

#Region " External procedure calls and function calls "
    Public Sub setTitle(ByVal title As String)
        Me.Text = title
    End Sub
    Public Function getText() As String
        Return Me.TextBox.Text
    End Function
    Public Sub setText(ByVal text As String)
        Me.TextBox.Text = text
        ' The caret goes to the start with nothing selected.
        Me.TextBox.SelectionStart = 0
        Me.TextBox.SelectionLength = 0
    End Sub

    Public Sub setReadOnly(ByVal isReadOnly As Boolean)
        Me.TextBox.ReadOnly = isReadOnly
    End Sub
#End Region

End Class
