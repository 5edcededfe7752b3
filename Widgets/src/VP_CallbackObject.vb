'Base class for UI callback and query objects
'The base class defines the API
'Derived classes implement the API handlers.

Public Class VP_CallbackObject
    ''' <summary>
    ''' Every handler here does nothing, so a plain instance drops all messages.
    ''' </summary>
    Public Sub New()
    End Sub

    'Query functions are sent if the UI object response is needed
    'The response from the query should be an integer
    Public Overridable Function query(ByVal strArg As String, ByVal boolArg As Boolean) As Integer
        ' A query that is not overridden answers 0.
        Return 0
    End Function

    'Functions without suffix are simple messages: no return expected
    Public Overridable Sub message(ByVal messageName As String)
    End Sub

    Public Overridable Sub message(ByVal messageName As String, ByVal strArg As String)
    End Sub

End Class
