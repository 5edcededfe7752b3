' Shows breakpoints as a two-column list with one row per component name and its breakpoint type,
' and the row icon marks the state: 0 for enabled, 1 for disabled. The host pushes state in
' through addCompName, setCompEnabled, removeCompName, renameComp and clearList, and all of these
' find rows by their text through findCompName. User actions leave only as named messages on the
' callback set by setUICallbackObjectHandler, and with no callback set every button and the double
' click do nothing.
Partial Public Class VP_BreakpointList

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        initialize()

    End Sub

    ''' <summary>
    ''' Stays Nothing until setUICallbackObjectHandler is called, and each handler that sends a
    ''' message returns early while it is Nothing.
    ''' </summary>
    Private m_UICallbackObject As VP_CallbackObject

    Private Sub initialize()
        m_UICallbackObject = Nothing
    End Sub

    ''' <summary>
    ''' Centres the buttons as two pairs either side of the panel midpoint, 2 pixels from the centre
    ''' and 5 apart within a pair. For example, a 200-wide panel with 40-wide buttons gives mid 100,
    ''' so Delete is at 58, Disable at 13, DisableAll at 102 and DeleteAll at 147.
    ''' </summary>
    Private Sub resized(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim mid As Integer
        mid = CInt(Me.Panel_Buttons.Width / 2)
        Me.Button_DisableAll.Left = mid + 2
        Me.Button_Delete.Left = mid - 2 - Me.Button_Delete.Width
        Me.Button_Disable.Left = mid - 2 - Me.Button_Delete.Width - 5 - Me.Button_Disable.Width
        Me.Button_DeleteAll.Left = mid + 2 + Me.Button_DisableAll.Width + 5
    End Sub

    ''' <summary>
    ''' The caption follows the first selected row: icon 0 offers Disable and any other icon offers
    ''' Enable. With nothing selected, the caption is left as it was.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        If Me.ListView1.SelectedItems.Count = 0 Then Exit Sub
        If Me.ListView1.SelectedItems(0).ImageIndex = 0 Then
            Me.Button_Disable.Text = "Disable"
        Else
            Me.Button_Disable.Text = "Enable"
        End If

    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown
        If Me.ListView1.SelectedItems.Count = 0 Then Exit Sub
        If IsNothing(Me.m_UICallbackObject) Then Exit Sub
        ' This handles MouseDown, so only the second and later clicks of a multi-click get past
        ' here.
        If e.Clicks < 2 Then Exit Sub
        Me.m_UICallbackObject.message("ComponentSelected", Me.ListView1.SelectedItems(0).Text)
    End Sub

    Private Sub Button_Disable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Disable.Click
        If IsNothing(Me.m_UICallbackObject) Then Exit Sub
        If Me.ListView1.SelectedItems.Count = 0 Then Exit Sub
        ' Only the caption flips here, and the row icon is left for the host to change through
        ' setCompEnabled.
        If Me.ListView1.SelectedItems(0).ImageIndex = 0 Then
            Me.m_UICallbackObject.message("DisableBreakpoint", Me.ListView1.SelectedItems(0).Text)
            Me.Button_Disable.Text = "Enable"
        Else
            Me.m_UICallbackObject.message("EnableBreakpoint", Me.ListView1.SelectedItems(0).Text)
            Me.Button_Disable.Text = "Disable"
        End If
    End Sub

    Private Sub Button_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        If IsNothing(Me.m_UICallbackObject) Then Exit Sub
        If Me.ListView1.SelectedItems.Count = 0 Then Exit Sub
        ' Only the message is sent, and the row stays until the host calls removeCompName.
        Me.m_UICallbackObject.message("DeleteBreakpoint", Me.ListView1.SelectedItems(0).Text)
    End Sub

    Private Sub Button_DisableAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_DisableAll.Click
        Dim i As Integer
        If IsNothing(Me.m_UICallbackObject) Then Exit Sub
        Me.m_UICallbackObject.message("DisableAllBreakpoints")
        ' Unlike single-row actions, every row is marked disabled (icon 1) locally, straight after
        ' the message.
        For i = 0 To Me.ListView1.Items.Count - 1
            Me.ListView1.Items(i).ImageIndex = 1
        Next i
    End Sub

    Private Sub Button_DeleteAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_DeleteAll.Click
        If IsNothing(Me.m_UICallbackObject) Then Exit Sub
        Me.m_UICallbackObject.message("DeleteAllBreakpoints")
        Me.ListView1.Items.Clear()
    End Sub

    'Helper function to find an item based on its component name
    'returns -1 if not found
    Private Function findCompName(ByVal compName As String) As Integer
        Dim i As Integer
        ' This is a linear scan, so the first row whose text equals compName wins, and a Nothing
        ' name never matches.
        If IsNothing(compName) Then Return -1
        For i = 0 To Me.ListView1.Items.Count - 1
            If Me.ListView1.Items(i).Text = compName Then
                Return i
            End If
        Next i
        Return -1
    End Function

    Public Sub setUICallbackObjectHandler(ByVal func As VP_CallbackObject)
        Me.m_UICallbackObject = func
    End Sub

    Public Sub clearList()
        Me.ListView1.Items.Clear()
    End Sub

    Public Sub addCompName(ByVal compName As String, ByVal enabled As Boolean, ByVal breakpointType As String)

        Dim r As New ListViewItem
        r.Text = compName

        Dim s As New ListViewItem.ListViewSubItem
        s.Text = breakpointType

        r.SubItems.Add(s)

        ' A name already listed is ignored and keeps its old state and type, so the row built
        ' above is simply discarded.
        If findCompName(compName) >= 0 Then Exit Sub

        If enabled Then
            r.ImageIndex = 0
        Else
            r.ImageIndex = 1
        End If

        Me.ListView1.Items.Add(r)
    End Sub

    Public Sub setCompEnabled(ByVal compName As String, ByVal enabled As Boolean, ByVal breakpointType As String)
        Dim r As Integer
        Dim s As ListViewItem.ListViewSubItem

        If IsNothing(compName) Then Exit Sub
        r = findCompName(compName)
        ' An unknown name is added as a new row, which makes this method add-or-update.
        If r < 0 Then
            Me.addCompName(compName, enabled, breakpointType)
            Exit Sub
        End If
        s = New ListViewItem.ListViewSubItem
        s.Text = breakpointType
        ' This relies on each row having sub item 1, which addCompName always creates.
        Me.ListView1.Items(r).SubItems(1) = s
        If enabled Then
            Me.ListView1.Items(r).ImageIndex = 0
        Else
            Me.ListView1.Items(r).ImageIndex = 1
        End If
    End Sub

    Public Sub removeCompName(ByVal compName As String)
        Dim r As Integer
        If IsNothing(compName) Then Exit Sub
        r = findCompName(compName)
        If r < 0 Then Exit Sub
        Me.ListView1.Items.RemoveAt(r)
    End Sub

    Public Sub renameComp(ByVal oldName As String, ByVal newName As String)
        Dim r As Integer
        If IsNothing(oldName) Then Exit Sub
        If IsNothing(newName) Then Exit Sub
        r = findCompName(oldName)
        If r < 0 Then Exit Sub
        ' Only the first matching row is renamed, and its icon and type stay.
        Me.ListView1.Items(r).Text = newName
    End Sub

End Class
