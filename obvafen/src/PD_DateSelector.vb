Public Class PD_DateSelector
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_selectedDate = Nothing
    End Sub

#Region " Private variables "
    ''' <summary>
    ''' Stays Nothing unless a date is picked, so callers must check for Nothing before use.
    ''' </summary>
    Private m_selectedDate As String
#End Region

#Region " External procedure calls and function calls "
    Public Function getSelectedDate() As String
        Return m_selectedDate
    End Function
#End Region

#Region " Event Handlers "
    Private Sub dateChanged(ByVal sender As Object, ByVal e As DateRangeEventArgs) Handles MonthCalendar.DateSelected
        ' The long date format follows the current culture, and the popup closes after a single
        ' pick.
        Me.m_selectedDate = Me.MonthCalendar.SelectionStart.ToLongDateString.ToString
        Me.Close()
    End Sub

#End Region

End Class
