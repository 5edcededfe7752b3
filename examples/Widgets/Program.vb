' The breakpoint editor asks its callback object how many ports a component has; the breakpoint
' list reports each button pressed on it. The callback object here prints both, as the program's
' own callback object would act on them.
Module Program

    Private Class PrintingCallback
        Inherits Widgets.VP_CallbackObject

        Public Overrides Function query(ByVal strArg As String, ByVal boolArg As Boolean) As Integer
            Console.WriteLine("query: " & If(boolArg, "input", "output") & " ports of " & strArg & " -> 2")
            Return 2
        End Function

        Public Overrides Sub message(ByVal messageName As String)
            Console.WriteLine("message: " & messageName)
        End Sub

        Public Overrides Sub message(ByVal messageName As String, ByVal strArg As String)
            Console.WriteLine("message: " & messageName & " " & strArg)
        End Sub
    End Class

    <STAThread>
    Sub Main()
        Dim cb As New PrintingCallback()

        Dim editor As New Widgets.VP_Breakpoint()
        editor.setUICallbackObjectHandler(cb)
        editor.addCompEntry("Adder")
        editor.addCompEntry("Timer")
        editor.setBreakType(2)
        If editor.ShowDialog() = DialogResult.OK Then
            Dim comp As String = Nothing, value As String = Nothing
            Dim dataPort, port, comparator As Integer
            editor.getConditionValues(comp, dataPort, port, comparator, value)
            Console.WriteLine("breakpoint: type " & editor.getBreakType() & ", " & comp & " data port " & dataPort &
                              " port " & port & " comparator " & comparator & " value '" & value & "'")
        End If

        Dim list As New Widgets.VP_BreakpointList()
        list.setUICallbackObjectHandler(cb)
        list.addCompName("Adder", True, "Condition")
        list.addCompName("Timer", False, "Always")
        Application.Run(list)
    End Sub

End Module
