' A designer form in edit mode with a few widgets: click or drag a rectangle to select (Ctrl-click adds,
' Shift-drag draws a rectangle over widgets), drag a frame to move, a handle to resize, Ctrl/Alt+arrows
' to nudge, Delete, Ctrl+C / Ctrl+V, Ctrl+Z / Ctrl+Y; a double-click opens a widget's property page and
' a right-click the designer's menu. The form keeps its own command list for undo and redo, the part
' the engine plays for the program's forms.
Imports obvafen

Module Program

    Private Class pd_wformx
        Inherits PD_WinForm
        Private ReadOnly m_done As New List(Of WFORM_CMD_STRUCT)
        Private ReadOnly m_undone As New List(Of WFORM_CMD_STRUCT)

        Protected Overrides Sub addWinFormCommand(ByVal cmdType As WFORM_CMD_TYPE, ByVal formName As String, ByRef cmd As WFORM_CMD_STRUCT)
            Console.WriteLine(cmdType.ToString() & " " & cmd.mCmd.ToString())
            If cmdType = WFORM_CMD_TYPE.CMD_TYPE_EXECUTED Then
                m_done.Add(cmd)
                m_undone.Clear()
            ElseIf cmdType = WFORM_CMD_TYPE.CMD_TYPE_UNDO And m_done.Count > 0 Then
                Dim c As WFORM_CMD_STRUCT = m_done(m_done.Count - 1)
                m_done.RemoveAt(m_done.Count - 1)
                undo(c)
                m_undone.Add(c)
            ElseIf cmdType = WFORM_CMD_TYPE.CMD_TYPE_REDO And m_undone.Count > 0 Then
                Dim c As WFORM_CMD_STRUCT = m_undone(m_undone.Count - 1)
                m_undone.RemoveAt(m_undone.Count - 1)
                redo(c)
                m_done.Add(c)
            End If
        End Sub
    End Class

    <STAThread>
    Sub Main()
        Dim form As New pd_wformx()
        form.setFormName("Form1")
        form.Text = "Form1 (edit mode)"
        form.ClientSize = New Drawing.Size(640, 480)
        form.setEditMode(True)
        form.Show()
        form.addWidget("Label", 30, 30, True)
        form.addWidget("TextBox", 30, 70, True)
        form.addWidget("Button", 30, 110, True)
        form.addWidget("GroupBox", 220, 30, True)
        form.addWidget("CheckBox", 240, 60, True)
        form.addWidget("ListBox", 30, 170, True)
        Application.Run(form)
    End Sub

End Module
