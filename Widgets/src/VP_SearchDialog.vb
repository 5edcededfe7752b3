' A search-and-replace dialog that lists matching ports in four columns (component, level, port,
' data) and passes each user action to one caller-supplied handler as a command string: "Search",
' "Replace", "ReplaceAll", "SelectComponent" or "OpenDataPort". The caller does the searching,
' fills the list through clearList and addItem, and reads the options back through the getters.
' The current row is tracked in m_selIndex alongside a flag recording whether that row has had one
' double-click already. Paths that change the selection reset the flag. The replace buttons are
' enabled only while the first port type is chosen.
Imports System.Drawing
Imports System.Math
Imports System.Runtime.InteropServices.Marshal
Imports System.ComponentModel
Imports System.Windows.Forms
Imports obvafen.PD_WinFormTools
Imports pdnetlayer.PD_Constants.PD_Class_Types

Public Class VP_SearchDialog

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		m_selIndex = -1
		m_selectionDoubleClicked = False
		m_eventHandler = Nothing

		'make data in ports the default selected item
		Me.ComboBox_PortType.SelectedIndex = 0

		'Add the column headers
		Me.ListView.Columns.Clear()
		' Widths split the list width into 6, 3, 3 and 20 thirty-seconds; a 320-pixel list gives
		' 60, 30, 30 and 190 pixels, the last then reduced by 10.
		Me.ListView.Columns.Add("Component", CType((6 * Me.ListView.Width / 32), Integer), HorizontalAlignment.Left)
		Me.ListView.Columns.Add("Level", CType((3 * Me.ListView.Width / 32), Integer), HorizontalAlignment.Left)
		Me.ListView.Columns.Add("Port", CType((3 * Me.ListView.Width / 32), Integer), HorizontalAlignment.Left)
		Me.ListView.Columns.Add("Data", CType((20 * Me.ListView.Width / 32) - 10, Integer), HorizontalAlignment.Left)
	End Sub

#Region "Private members"
	Private m_selIndex As Integer '-1 indicates nothing is selected
	''' <summary>
	''' True after the first double-click on the current row, so the next double-click opens the
	''' data port instead of selecting the component again.
	''' </summary>
	Private m_selectionDoubleClicked As Boolean
	Public Delegate Sub EventHandlerDelegate(ByVal evt As String)
	''' <summary>
	''' Stays Nothing until setEventHandler is called; every raise checks it, so actions before then
	''' are dropped.
	''' </summary>
	Private m_eventHandler As EventHandlerDelegate
#End Region

#Region "Private functions"

	''' <summary>
	''' Any selection change, including ones made in code, clears the double-click flag; with
	''' several rows selected only the first counts.
	''' </summary>
	Private Sub SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView.SelectedIndexChanged
		m_selectionDoubleClicked = False 'reset
		If Me.ListView.SelectedItems.Count = 0 Then
			m_selIndex = -1
			Exit Sub
		End If
		m_selIndex = Me.ListView.SelectedIndices(0)
	End Sub

	Private Sub ListViewClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView.Click
		If Me.ListView.SelectedIndices.Count = 0 Then Exit Sub
		' Clicking the row already tracked keeps the flag, so a single click between two
		' double-clicks does not restart the sequence.
		If Me.ListView.SelectedIndices(0) = m_selIndex Then Exit Sub
		m_selIndex = Me.ListView.SelectedIndices(0)
		m_selectionDoubleClicked = False 'reset
	End Sub

	''' <summary>
	''' Two stages: the first double-click on a row raises "SelectComponent" and arms the flag; the
	''' next one with the selection unchanged raises "OpenDataPort".
	''' </summary>
	Private Sub ListViewDblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView.DoubleClick
		If m_selectionDoubleClicked Then 'Second click
			If m_selIndex < 0 Then Exit Sub
			If Not IsNothing(m_eventHandler) Then Me.m_eventHandler("OpenDataPort")
		Else 'first click
			If Me.ListView.SelectedIndices.Count = 0 Then Exit Sub
			m_selIndex = Me.ListView.SelectedIndices(0)
			If m_selIndex < 0 Then Exit Sub
			m_selectionDoubleClicked = True
			If Not IsNothing(m_eventHandler) Then Me.m_eventHandler("SelectComponent")
		End If
	End Sub

	Private Sub Search_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Search.Click
		If stringEmpty(Me.TextBox_Search.Text) Then
			MessageBox.Show("Specify search text", "Usage Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If
		' Reset before the handler runs so an index from the previous result list is not reported
		' as current.
		m_selIndex = -1
		m_selectionDoubleClicked = False
		If Not IsNothing(m_eventHandler) Then Me.m_eventHandler("Search")
	End Sub

	Private Sub Replace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Replace.Click
		If stringEmpty(Me.TextBox_Search.Text) Then
			MessageBox.Show("Specify search text", "Usage Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If
		If Not IsNothing(m_eventHandler) Then Me.m_eventHandler("Replace")
	End Sub

	Private Sub ReplaceAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplaceAll.Click
		If stringEmpty(Me.TextBox_Search.Text) Then
			MessageBox.Show("Specify search text", "Usage Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If
		If Not IsNothing(m_eventHandler) Then Me.m_eventHandler("ReplaceAll")
	End Sub


	Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
		Me.Close()
	End Sub

	Private Sub ComboBox_PortType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_PortType.SelectedIndexChanged
		If Me.ComboBox_PortType.SelectedIndex = 0 Then 'data in port
			Me.Replace.Enabled = True
			Me.ReplaceAll.Enabled = True
		Else
			Me.Replace.Enabled = False
			Me.ReplaceAll.Enabled = False
		End If
	End Sub
#End Region

#Region "Public functions"

	Public Sub setEventHandler(ByVal func As EventHandlerDelegate)
		m_eventHandler = func
	End Sub

	Public Sub clearList()
		Me.ListView.Items.Clear()
		m_selIndex = -1
		m_selectionDoubleClicked = False
	End Sub

	Public Sub addItem(ByVal name As String, ByVal port As Integer, ByVal level As Integer, ByVal data As String)
		Dim items(4) As String
		Dim itm As ListViewItem

		' Rows are added only once the four constructor columns exist; otherwise the call is
		' ignored.
		If Me.ListView.Columns.Count <> 4 Then Exit Sub
		items(0) = name
		' Level goes to column 1 and port to column 2, the reverse of the parameter order; getPort
		' reads column 2.
		items(1) = CStr(level) 'level
		items(2) = CStr(port)  'port
		items(3) = data   'data

		itm = New ListViewItem(items)
		If itm Is Nothing Then Exit Sub
		Me.ListView.Items.Add(itm)
		Me.Refresh()
	End Sub

	Public Function getNumItems() As Integer
		Return Me.ListView.Items.Count
	End Function

	Public Function getSelectionIndex() As Integer
		Return m_selIndex
	End Function

	Public Sub setSelectionIndex(ByVal index As Integer)
		If m_selIndex >= 0 Then Me.ListView.SelectedItems.Clear()

		' An index at or past the end returns here with the visible selection already cleared but
		' m_selIndex unchanged.
		If index >= Me.ListView.Items.Count Then Exit Sub

		If index < 0 Then
			m_selIndex = -1
			m_selectionDoubleClicked = False
			Me.Refresh()
			Exit Sub
		End If

		m_selIndex = index
		m_selectionDoubleClicked = False 'reset
		If m_selIndex >= 0 Then Me.ListView.Items(m_selIndex).Selected = True
		Me.Refresh()
	End Sub

	''' <summary>
	''' With 3 rows and index 2 the result is -1, deselecting at the end; nothing happens when no
	''' row is tracked.
	''' </summary>
	Public Sub incrementSelectionIndex()
		If m_selIndex < 0 Then Exit Sub
		If m_selIndex + 1 < Me.ListView.Items.Count Then
			m_selIndex = m_selIndex + 1
			Me.ListView.Items(m_selIndex).Selected = True
			m_selectionDoubleClicked = False 'reset
		Else 'End of list: deselect
			Me.ListView.SelectedItems.Clear()
			m_selIndex = -1
			m_selectionDoubleClicked = False
		End If
		Me.ListView.Refresh()
	End Sub

	Public Sub markSelectionReplaced(ByVal replaced As Boolean)
		If m_selIndex < 0 Then Exit Sub
		If m_selIndex >= Me.ListView.Items.Count Then Exit Sub
		' Clearing the selection can fire SelectionChanged, which sets m_selIndex to -1, so the
		' index is copied first; re-selecting the row below restores it.
		Dim idx As Integer = m_selIndex
		Me.ListView.SelectedItems.Clear()
		If replaced Then
			' Green marks a replaced match, red one that was not.
			Me.ListView.Items(idx).ForeColor = Color.Green
		Else
			Me.ListView.Items(idx).ForeColor = Color.Red
		End If
		Me.ListView.Items(idx).Selected = True
		Me.ListView.Refresh()
	End Sub

	Public Function getSelectedComponent() As String
		If m_selIndex = -1 Then Return Nothing
		Return Me.ListView.Items(m_selIndex).Text
	End Function

	Public Function getSelectedPort() As Integer
		' With no selection the result is 0, since Nothing is the Integer default.
		If m_selIndex = -1 Then Return Nothing
		' Val reads the leading number of the port text written by addItem.
		Return CInt(Val(Me.ListView.Items(m_selIndex).SubItems(2).Text))
	End Function

	Public Function getComponent(ByVal index As Integer) As String
		If index < 0 Then Return Nothing
		If index >= Me.ListView.Items.Count Then Return Nothing
		Return Me.ListView.Items(index).Text
	End Function

	Public Function getPort(ByVal index As Integer) As Integer
		If index < 0 Then Return Nothing
		If index >= Me.ListView.Items.Count Then Return Nothing
		Return CInt(Val(Me.ListView.Items(index).SubItems(2).Text))
	End Function


	Public Function getSearchString() As String
		Return Me.TextBox_Search.Text
	End Function

	Public Function getReplaceString() As String
		Return Me.TextBox_Replace.Text
	End Function

	Public Function searchOnDataInPorts() As Boolean
		' Index 0 is the data-in port entry, the constructor's default.
		If Me.ComboBox_PortType.SelectedIndex = 0 Then Return True
		Return False
	End Function

	Public Function caseSensitive() As Boolean
		Return Me.CheckBox_MatchCase.Checked
	End Function
#End Region

End Class
