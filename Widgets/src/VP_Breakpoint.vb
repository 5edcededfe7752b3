' Edits one breakpoint: it breaks always, when a condition on a component's data port holds, or on
' a hit count. The host fills the dialog through the public setters, sets a callback object and
' shows the form, then reads the result back through the getters once OK is accepted. The three
' radio buttons decide through setRadioSelection which group of controls is editable. The callback
' object reports how many ports a component has and receives the help request. On OK, a failed
' check sets m_cancelCloseForm, and OnClosing uses that flag once to keep the form open.
#Region "C O N T R O L    M E T H O D S "

Public Class VP_Breakpoint

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Mono sizes the window before Text gives it a caption, which then takes the bottom rows of the
        ' client area; setting the client size again makes room for both.
        Me.ClientSize = Me.ClientSize

        'Add any initialization after the InitializeComponent() call
        initialize()

    End Sub

    Private Sub initialize()
        ' Index 0 of the direction box is the input direction, which is the entry that makes the
        ' port query ask for input ports.
        Me.ComboBox_CondDataPort.SelectedIndex = 0
        ' setCondValueEnabled treats comparator index 0 as "Has changed", the same order
        ' compareStrToIndex uses, so "=" starts with the value box usable.
        Me.ComboBox_CondComparator.Text = "="
        Me.TextBox_HitCount.Text = "0"
        Me.ComboBox_HitComparator.SelectedIndex = 0

        Me.TextBox_HitTrigger.Text = "1"
        Me.RadioButton_Always.Checked = True

        ' With no callback, ComboBox_CondCompName_SelectedIndexChanged leaves the port list empty.
        m_UICallbackObject = Nothing
        m_cancelCloseForm = False
    End Sub

#Region "Utility Functions"

    ''' <summary>
    ''' Any unknown text falls back to 0 (input), just as indexTodataPortStr turns an index such as
    ''' 5 into the input string.
    ''' </summary>
    Private Function dataPortStrToIndex(ByVal dataPortStr As String) As Integer
        If dataPortStr = DATAPORT_INPUT Then Return 0
        If dataPortStr = DATAPORT_OUTPUT Then Return 1
        Return 0

    End Function

    Private Function indexTodataPortStr(ByVal index As Integer) As String
        Select Case index
            Case 0
                Return DATAPORT_INPUT
            Case 1
                Return DATAPORT_OUTPUT
            Case Else
                Return DATAPORT_INPUT
        End Select
    End Function

    ''' <summary>
    ''' Unknown text maps to 1 ("=") and indexToCompareStr maps an out-of-range index to "=", so an
    ''' unknown comparator such as "!=" comes back as "=".
    ''' </summary>
    Private Function compareStrToIndex(ByVal compareStr As String) As Integer
        Select Case compareStr
            Case HAS_CHANGED
                Return 0
            Case "="
                Return 1
            Case "<"
                Return 2
            Case "<="
                Return 3
            Case ">"
                Return 4
            Case ">="
                Return 5
            Case "<>"
                Return 6
            Case Else : Return 1
        End Select
    End Function

    Private Function indexToCompareStr(ByVal index As Integer) As String
        Select Case index
            Case 0
                Return HAS_CHANGED
            Case 1
                Return "="
            Case 2
                Return "<"
            Case 3
                Return "<="
            Case 4
                Return ">"
            Case 5
                Return ">="
            Case 6
                Return "<>"
            Case Else
                Return "="
        End Select
    End Function

    Private Sub enableUICondition(ByVal enable As Boolean)
        Me.ComboBox_CondCompName.Enabled = enable
        Me.ComboBox_CondDataPort.Enabled = enable
        Me.ComboBox_CondPort.Enabled = enable
        Me.ComboBox_CondComparator.Enabled = enable
        Me.TextBox_CondValue.Enabled = enable
    End Sub

    Private Sub enableUIHitCount(ByVal enable As Boolean)
        Me.ComboBox_HitComparator.Enabled = enable
        Me.TextBox_HitTrigger.Enabled = enable
    End Sub

    ''' <summary>
    ''' Exactly one group is editable at a time, and the Else branch also covers the case where no
    ''' radio is checked. Checking one radio unchecks another, so this runs twice per switch, and
    ''' both runs reach the same final state.
    ''' </summary>
    Private Sub setRadioSelection()
        If Me.RadioButton_Always.Checked Then
            Me.enableUICondition(False)
            Me.enableUIHitCount(False)
        ElseIf Me.RadioButton_Condition.Checked Then
            Me.enableUICondition(True)
            Me.enableUIHitCount(False)
        Else
            Me.enableUICondition(False)
            Me.enableUIHitCount(True)
        End If
    End Sub

    Private Sub RadioButton_Always_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Always.CheckedChanged
        Me.setRadioSelection()
    End Sub

    Private Sub RadioButton_Condition_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Condition.CheckedChanged
        Me.setRadioSelection()
    End Sub

    Private Sub RadioButton_HitCount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_HitCount.CheckedChanged
        Me.setRadioSelection()
    End Sub

    Private Sub ComboBox_CondCompName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_CondCompName.SelectedIndexChanged
        ' The list is cleared before the early returns, so with no callback or zero ports it stays
        ' empty, and Button_OK_Click reads that as "no ports".
        Me.ComboBox_CondPort.Items.Clear()
        If IsNothing(Me.m_UICallbackObject) Then
            Return
        End If
        Dim i, numPorts As Integer

        If Me.ComboBox_CondDataPort.SelectedIndex = 0 Then
            ' The second argument is True for input ports. For example, a result of 3 fills "0",
            ' "1" and "2" and selects "0".
            numPorts = Me.m_UICallbackObject.query(Me.ComboBox_CondCompName.Text, True)
        Else
            numPorts = Me.m_UICallbackObject.query(Me.ComboBox_CondCompName.Text, False)
        End If

        If numPorts <= 0 Then
            Return
        End If

        For i = 0 To numPorts - 1
            Me.ComboBox_CondPort.Items.Add(i.ToString())
        Next
        Me.ComboBox_CondPort.Text = "0"

    End Sub

    Private Sub ComboBox_CondDataPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_CondDataPort.SelectedIndexChanged
        ' Changing the direction reruns the port query for the same component, because the input
        ' and output counts can differ.
        Me.ComboBox_CondCompName_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub setCondValueEnabled()
        ' "Has changed" compares against the previous value, so the value box is cleared and
        ' disabled.
        If Me.ComboBox_CondComparator.SelectedIndex = 0 Then
            Me.TextBox_CondValue.Text = Nothing
            Me.TextBox_CondValue.Enabled = False
        Else
            Me.TextBox_CondValue.Enabled = True
        End If
    End Sub

    Private Sub ComboBox_CondComparator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_CondComparator.SelectedIndexChanged
        Me.setCondValueEnabled()
    End Sub

    Private Sub Button_HitCountReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_HitReset.Click
        Me.TextBox_HitCount.Text = "0"
    End Sub

    Private Sub Button_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Help.Click
        Me.m_UICallbackObject.message("Help")
    End Sub

    ''' <summary>
    ''' An empty port box means the last query reported no ports for this component and direction.
    ''' The dialog then stays open with a warning instead of returning a condition with no port; so
    ''' it does for a hit count to break at that getHitValues cannot read.
    ''' </summary>
    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        If Me.RadioButton_Condition.Checked Then
            If obvafen.PD_WinFormTools.stringEmpty(Me.ComboBox_CondPort.Text) Then
                ' The direction is read from the box text, so the warning names input or output to
                ' match what the user sees.
                Dim dataPort As Integer = dataPortStrToIndex(Me.ComboBox_CondDataPort.Text)
                Dim message As String = "Component " & Me.ComboBox_CondCompName.Text & " does not have any "
                If dataPort = 0 Then
                    message = message & "input"
                Else
                    message = message & "output"
                End If
                message = message & " data ports. The breakpoint cannot be set."
                MessageBox.Show(message, "Cannot set breakpoint", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' The DialogResult set below starts a close, and this flag makes OnClosing cancel
                ' it.
                Me.m_cancelCloseForm = True
            End If
        End If
        If Me.RadioButton_HitCount.Checked Then
            Try
                ' The arguments are discarded. The call only checks whether CInt throws on the
                ' text. An empty box yields -1 without throwing and so passes.
                Me.getHitValues(0, 0, 0)
            Catch ex As Exception
                MessageBox.Show("The hit count to break at must be a whole number. The breakpoint cannot be set.", "Cannot set breakpoint", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.m_cancelCloseForm = True
            End Try
        End If
        ' Set here, after the check: Mono closes the dialog as soon as its DialogResult is set.
        Me.DialogResult = DialogResult.OK
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The flag is reset after one use, so a later close, such as Cancel, goes through.
        If Me.m_cancelCloseForm Then
            e.Cancel = True
            Me.m_cancelCloseForm = False
        End If
    End Sub

#End Region

#Region "Data Members"

    '
    ' Constant data types
    '

    Private Const DATAPORT_INPUT As String = "Input Data Port"
    Private Const DATAPORT_OUTPUT As String = "Output Data Port"

    Private Const HAS_CHANGED As String = "Has changed"

    Private Enum BreakPointType As Integer
        BREAKPOINT_ALWAYS = 0
        BREAKPOINT_CONDITION = 1
        BREAKPOINT_HIT = 2
    End Enum

    '
    ' Member variables
    '
    Private m_cancelCloseForm As Boolean

    ''' <summary>
    ''' It is Nothing until setUICallbackObjectHandler runs, and initialize resets it.
    ''' </summary>
    Private m_UICallbackObject As VP_CallbackObject

#End Region

#Region "Public Methods -- HOST INTERFACE"

    Public Sub setUICallbackObjectHandler(ByVal func As VP_CallbackObject)
        m_UICallbackObject = func
    End Sub

    Public Sub clearCompList()
        Me.ComboBox_CondCompName.Items.Clear()
    End Sub

    Public Sub addCompEntry(ByVal compName As String)
        ' A Nothing name is skipped rather than added as a list entry.
        If IsNothing(compName) Then
            Return
        End If
        Me.ComboBox_CondCompName.Items.Add(compName)
    End Sub

    ''' <summary>
    ''' The codes start at 1: 1 is always, 2 is condition and 3 is hit count. No checked radio reads
    ''' as 1, and setBreakType maps codes the same way, with unknown codes becoming always.
    ''' </summary>
    Public Function getBreakType() As Integer
        If Me.RadioButton_Always.Checked Then
            Return 1
        ElseIf Me.RadioButton_Condition.Checked Then
            Return 2
        ElseIf Me.RadioButton_HitCount.Checked Then
            Return 3
        Else
            Return 1
        End If
    End Function

    Public Sub setBreakType(ByVal breakType As Integer)
        Select Case breakType
            Case 1
                Me.RadioButton_Always.Checked = True
            Case 2
                Me.RadioButton_Condition.Checked = True
            Case 3
                Me.RadioButton_HitCount.Checked = True
            Case Else
                Me.RadioButton_Always.Checked = True
        End Select
    End Sub

    Public Sub getConditionValues(ByRef compName As String, ByRef dataPort As Integer, _
                              ByRef port As Integer, ByRef condComparator As Integer, ByRef value As String)
        compName = Me.ComboBox_CondCompName.Text
        dataPort = dataPortStrToIndex(Me.ComboBox_CondDataPort.Text)
        ' An empty port box, left by a query that found no ports, is returned as -1. Other text
        ' goes through CInt.
        If obvafen.PD_WinFormTools.stringEmpty(Me.ComboBox_CondPort.Text) Then
            port = -1
        Else
            port = CInt(Me.ComboBox_CondPort.Text)
        End If
        condComparator = Me.compareStrToIndex(Me.ComboBox_CondComparator.Text)
        value = Me.TextBox_CondValue.Text
    End Sub

    Public Sub setConditionValues(ByVal compName As String, ByVal dataPort As Integer, ByVal maxPorts As Integer, _
                              ByVal port As Integer, ByVal condComparator As Integer, ByVal value As String)
        Me.ComboBox_CondCompName.Text = compName
        Me.ComboBox_CondDataPort.Text = indexTodataPortStr(dataPort)
        ' The port list is rebuilt from maxPorts rather than from the callback query.
        Me.ComboBox_CondPort.Items.Clear()
        Dim i As Integer
        For i = 0 To maxPorts - 1
            Me.ComboBox_CondPort.Items.Add(i.ToString())
        Next

        ' The port is clamped to the last listed port. For example, maxPorts 4 with port 7 selects
        ' "3". With maxPorts 0 the port becomes -1, and the check below leaves the port text
        ' untouched.
        If port >= maxPorts Then
            port = maxPorts - 1
        End If

        If port >= 0 Then
            Me.ComboBox_CondPort.Text = port.ToString()
        End If
        Me.ComboBox_CondComparator.Text = indexToCompareStr(condComparator)
        Me.TextBox_CondValue.Text = value
        ' This brings the value box in line with the comparator just set, clearing it again if
        ' that comparator is "Has changed".
        Me.setCondValueEnabled()
    End Sub

    ''' <summary>
    ''' Each empty box gives -1. Non-numeric text makes CInt throw, which Button_OK_Click relies on
    ''' to reject the entry.
    ''' </summary>
    Public Sub getHitValues(ByRef hitCount As Integer, ByRef hitCompare As Integer, ByRef hitTrigger As Integer)
        If obvafen.PD_WinFormTools.stringEmpty(Me.TextBox_HitCount.Text) Then
            hitCount = -1
        Else
            hitCount = CInt(Me.TextBox_HitCount.Text)
        End If
        hitCompare = Me.compareStrToIndex(Me.ComboBox_HitComparator.Text)
        If obvafen.PD_WinFormTools.stringEmpty(Me.TextBox_HitTrigger.Text) Then
            hitTrigger = -1
        Else
            hitTrigger = CInt(Me.TextBox_HitTrigger.Text)
        End If

    End Sub

    Public Sub setHitValues(ByVal hitCount As Integer, ByVal hitCompare As Integer, ByVal hitNum As Integer)
        ' A negative count, such as the -1 that getHitValues returns for an empty box, is written
        ' back as "0". The trigger is clamped the same way.
        If hitCount < 0 Then
            hitCount = 0
        End If
        Me.TextBox_HitCount.Text = hitCount.ToString()
        Me.ComboBox_HitComparator.Text = indexToCompareStr(hitCompare)
        If hitNum < 0 Then
            hitNum = 0
        End If
        Me.TextBox_HitTrigger.Text = hitNum.ToString()
    End Sub

    Public Function getHitCount() As Integer
        ' This uses the same empty-to -1 rule as getHitValues, and it also lets CInt throw on
        ' non-numeric text.
        If obvafen.PD_WinFormTools.stringEmpty(Me.TextBox_HitCount.Text) Then
            Return -1
        Else
            Return CInt(Me.TextBox_HitCount.Text)
        End If
    End Function

    Public Sub setHitCount(ByVal hitCount As Integer)
        ' Unlike setHitValues, this writes a negative count as it is.
        Me.TextBox_HitCount.Text = hitCount.ToString()
    End Sub
#End Region

End Class

#End Region
