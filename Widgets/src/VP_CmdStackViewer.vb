' Displays a command stack in a list box and forwards the user's choices to a
' VP_CmdStackEditorCallback set through setEditorObject. The host fills the list with addItem and
' marks the last executed command with setCurCmdIndex. Choosing a row by button or double click
' sends commandSelected with its index, and purge sends purgeStack only after a Yes answer.
' Without an editor object, neither action does anything.
Partial Public Class VP_CmdStackViewer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.m_editorObj = Nothing

        Dim toolTip1 As ToolTip
        toolTip1 = New ToolTip
        If Not IsNothing(toolTip1) Then
            toolTip1.SetToolTip(Button_UndoRedoCmd, "Undo/redo up to the selected command")
        End If

        toolTip1 = New ToolTip
        If Not IsNothing(toolTip1) Then
            toolTip1.SetToolTip(Button_PurgeStack, "Delete all cached commands")
        End If

        toolTip1 = New ToolTip
        If Not IsNothing(toolTip1) Then
            toolTip1.SetToolTip(Button_Cancel, "Close Command Stack Dialog")
        End If

        toolTip1 = New ToolTip
        If Not IsNothing(toolTip1) Then
            toolTip1.SetToolTip(ListBox_CmdList, "Selected item is the last command executed")
        End If
    End Sub

    Private m_editorObj As VP_CmdStackEditorCallback

    Private Sub Button_UndoRedoCmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_UndoRedoCmd.Click
        Dim index As Integer
        If IsNothing(Me.m_editorObj) Then Exit Sub
        index = Me.ListBox_CmdList.SelectedIndex
        ' The index is the row's list position, which matches the order of the addItem calls.
        If index < 0 Then Exit Sub
        Me.m_editorObj.commandSelected(index)
    End Sub

    Private Sub ListBox_CmdList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox_CmdList.DoubleClick
        Button_UndoRedoCmd_Click(sender, e)
    End Sub

    Private Sub Button_PurgeStack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_PurgeStack.Click
        Dim l As DialogResult
        If IsNothing(Me.m_editorObj) Then Exit Sub
        ' An empty list skips the confirmation, and because the default button is No, pressing
        ' Enter does not purge.
        If Me.ListBox_CmdList.Items.Count = 0 Then Exit Sub
        l = MessageBox.Show("Are you sure you want to purge the command stack?" & vbLf & "You will not be able to undo/redo purged commands", "Purge Command Stack", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If l = DialogResult.Yes Then
            Me.m_editorObj.purgeStack()
        End If
    End Sub

    Public Sub setEditorObject(ByVal obj As VP_CmdStackEditorCallback)
        Me.m_editorObj = obj
    End Sub

    ''' <summary>
    ''' This suspends repainting until endItemUpdate, so calls should be paired around a batch of
    ''' addItem calls.
    ''' </summary>
    Public Sub beginItemUpdate()
        Me.ListBox_CmdList.BeginUpdate()
    End Sub

    Public Sub endItemUpdate()
        Me.ListBox_CmdList.EndUpdate()
    End Sub

    Public Sub addItem(ByVal item As String)
        If IsNothing(item) Then Exit Sub
        Me.ListBox_CmdList.Items.Add(item)
    End Sub

    Public Sub deleteAllItems()
        Me.ListBox_CmdList.SelectedIndex = -1
        Me.ListBox_CmdList.Items.Clear()
    End Sub

    Public Sub setCurCmdIndex(ByVal index As Integer)
        ' Out-of-range values clear the selection instead of failing. For example, with 3 items,
        ' both -1 and 3 deselect.
        If index < 0 Or index >= Me.ListBox_CmdList.Items.Count Then
            Me.ListBox_CmdList.SelectedIndex = -1
            Exit Sub
        End If
        Me.ListBox_CmdList.SelectedIndex = index
    End Sub
End Class

''' <summary>
''' The default callback does nothing, so a host overrides commandSelected and purgeStack to act on
''' the viewer's requests.
''' </summary>
Public Class VP_CmdStackEditorCallback
    Public Sub New()
    End Sub

    Public Overridable Sub commandSelected(ByVal index As Integer)
    End Sub

    Public Overridable Sub purgeStack()
    End Sub
End Class
