' Drives the windows that the VB tests open: finds their controls, and runs actions from the
' message loop of a modal window that opens next.
Friend Module Dialogs

    Private ReadOnly Pending As New List(Of Timer)

    Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    Function Top() As Form
        Return Application.OpenForms(Application.OpenForms.Count - 1)
    End Function

    ' Whether the control lies whole inside the window's client area.
    Function Inside(ByVal window As Form, ByVal c As Control) As Boolean
        Return window.ClientRectangle.Contains(window.RectangleToClient(c.RectangleToScreen(c.ClientRectangle)))
    End Function

    ' Runs the action from the message loop of the modal window that opens next.
    Sub Later(ByVal action As Action)
        Dim t As New Timer()
        t.Interval = 50
        AddHandler t.Tick, Sub()
                               t.Stop()
                               action()
                           End Sub
        Pending.Add(t)
        t.Start()
    End Sub

    ' Drops the actions that no window ran (a fixture's TearDown).
    Sub DisposePending()
        For Each t As Timer In Pending
            t.Dispose()
        Next
        Pending.Clear()
    End Sub

End Module
