Imports System.Runtime.InteropServices

Public Class PD_CompEditorListBox

    ' private members
    Private m_selIndex As Integer

    ' constructor
    Public Sub New()

        ' this call is required by the windows form designer
        Me.InitializeComponent()
        ' Mono sizes the window before Text gives it a caption, which then takes the bottom rows of the
        ' client area; setting the client size again makes room for both.
        Me.ClientSize = Me.ClientSize

        ' add any initialization after the InitializeComponent() call
        m_selIndex = -1
    End Sub

    ' event handlers
    Private Sub ListBoxClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListBox.Click
        m_selIndex = ListBox.SelectedIndex
    End Sub
    Private Sub ListBoxDblClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListBox.DoubleClick
        m_selIndex = ListBox.SelectedIndex
        ' A double-click on empty space leaves no selection, so nothing is chosen then.
        If m_selIndex < 0 Then Exit Sub

        ' PerformClick runs OkClick and applies the button's OK DialogResult, so the caller sees
        ' the same result as a real click.
        Me.OK.PerformClick()
    End Sub
    Private Sub OkClick(ByVal sender As Object, ByVal e As EventArgs) Handles OK.Click
        ' Read again here because arrow-key selection changes the list without raising Click.
        m_selIndex = ListBox.SelectedIndex
        If m_selIndex < 0 Then Exit Sub

        Me.Close()
    End Sub

    ' public methods
    Public Sub setTitle(ByVal title As String)
        Me.Text = title
    End Sub
    Public Sub setText(ByVal text As String)
        Me.Label.Text = text
    End Sub
    Public Sub setSorted(ByVal sort As Boolean)
        Me.ListBox.Sorted = sort
    End Sub
    Public Sub addListBoxString(ByVal str As String)
        Me.ListBox.Items.Add(str)
    End Sub
    Public Function getListBoxSelectionIndex() As Integer
        Return (m_selIndex)
    End Function
    Public Function getListBoxSelection() As String
        ' Nothing chosen gives an empty string instead of indexing with -1.
        If m_selIndex < 0 Then
            Return ""
        Else
            Return CType(ListBox.Items.Item(m_selIndex), String)
        End If
    End Function
    Public Function getFormIntPtr() As IntPtr
        Dim hptr As GCHandle = GCHandle.Alloc(Me)

        If IsNothing(hptr) Then
            Return CType(Activator.CreateInstance(GetType(IntPtr)), IntPtr)
        Else
            Return CType(hptr, IntPtr)
        End If
    End Function

End Class
