Imports System
Imports System.Windows.Forms
Imports obvafen

''' <summary>
''' Summary description for VP_ProcessPortPanel.
''' </summary>
Public Class VP_ProcessPortPanel

	''' <summary>
	''' Arrays declared with (MAX_ROWS) hold 65 slots, indices 0 to 64; setNumRows caps the
	''' count at 64, so index 64 is never filled.
	''' </summary>
	Private Const MAX_ROWS As Integer = 64
	Private Const DEF_WIN_WIDTH As Integer = 474
	Private Const DEF_WIN_HEIGHT As Integer = 250
	Private Const DEF_PANEL_WIDTH As Integer = 454
	Private Const DEL_PANEL_HEIGHT As Integer = 184
	Private Const DEF_DESC_SIZE As Integer = 292

       Private m_initialized As Boolean
       Private m_numRows As Integer
       Private m_numInRows As Integer
       Private m_portIDTextBoxes(MAX_ROWS) As System.Windows.Forms.TextBox
       Private m_nameTextBoxes(MAX_ROWS) As System.Windows.Forms.TextBox
       Private m_descTextBoxes(MAX_ROWS) As System.Windows.Forms.TextBox

       Public Sub New()
           MyBase.New()

           '
           ' Required for Windows Form Designer support
           '
           InitializeComponent()
           ' Mono measures the default font wider than the AutoScaleBaseSize the form was designed with
           ' and would widen the form at its first show, while resized() lays it out at the design sizes.
           Me.AutoScale = False

           m_initialized = False
           m_numRows = 0
           ' At -1, init adds no Input/Output headings; only setNumRows with an inRows of zero or
           ' more turns them on.
           m_numInRows = -1                    'so we always show labels
           AcceptButton = Button_OK
           CancelButton = Button_Cancel

       End Sub

       ''' <summary>
       ''' Builds the ID, name and description boxes for every port, plus any heading rows, once;
       ''' later calls return at once. The row count is fixed after this runs, so setNumRows must
       ''' come before any get/set or showWidget call.
       ''' </summary>
       Private Sub init()
           If (m_initialized = True) Then Exit Sub

           Dim i As Integer
           Dim rowHeight As Integer = Label_Name.Height
           Dim topStart As Integer = Label_Name.Location.Y + 5						'add 2 less than the spacing that panel adds by itself
           Dim xName As Integer = Label_Name.Location.X
           Dim xDesc As Integer = Label_Desc.Location.X
           Dim xID As Integer = Label_PortID.Location.X
           Dim widthName As Integer = Label_Name.Width
           Dim widthDesc As Integer = Label_Desc.Width
           Dim widthID As Integer = Label_PortID.Width
           Dim rowIndex As Integer = 0
		Dim extraRow As Boolean = False										'in case the input and output rows get lumped
		Dim labelVar As Label

		' Each row sits at (rowIndex + 1) * rowHeight + topStart. With the designer labels
		' (height 23, top 3, so topStart 8), rows = 4 and inRows = 2 give the Input heading at
		' 31, ports 0 and 1 at 54 and 77, the Output heading at 100, and ports 2 and 3 at 123
		' and 146.
		For i = 0 To m_numRows - 1
			If (m_numInRows >= 0) Then
				' When inRows is 0 the first heading reads Output Ports and the branch below
				' never fires, since i = 0 is caught here first.
				If (i = 0) Then												'new row for header
					labelVar = New Label()									'label characterizing the block as input or output
					labelVar.Location = New Drawing.Point(xID, (rowIndex + 1) * rowHeight + topStart)
					If (m_numInRows > 0) Then
						labelVar.Text = "Input Ports"
					Else
						labelVar.Text = "Output Ports"
					End If
					labelVar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
					labelVar.TextAlign = System.Drawing.ContentAlignment.BottomLeft
					Panel.Controls.Add(labelVar)
					rowIndex = rowIndex + 1
				ElseIf (i = m_numInRows) Then
					labelVar = New Label()									'label characterizing the block as input or output
					labelVar.Location = New Drawing.Point(xID, (rowIndex + 1) * rowHeight + topStart)
					labelVar.Text = "Output Ports"
					labelVar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
					labelVar.TextAlign = System.Drawing.ContentAlignment.BottomLeft
					Panel.Controls.Add(labelVar)
					rowIndex = rowIndex + 1
				End If
			End If
			m_portIDTextBoxes(i) = New System.Windows.Forms.TextBox
			m_portIDTextBoxes(i).Location = New Drawing.Point(xID, (rowIndex + 1) * rowHeight + topStart)
			m_portIDTextBoxes(i).Width = widthID
			' New boxes start read-only; setVarName and setDesc decide per row whether names
			' and descriptions can be edited.
			m_portIDTextBoxes(i).ReadOnly = True
			Panel.Controls.Add(m_portIDTextBoxes(i))							'adds textbox to list of controls
               m_nameTextBoxes(i) = New System.Windows.Forms.TextBox
               m_nameTextBoxes(i).Location = New Drawing.Point(xName, (rowIndex + 1) * rowHeight + topStart)
               m_nameTextBoxes(i).Width = widthName
               m_nameTextBoxes(i).ReadOnly = True
               Panel.Controls.Add(m_nameTextBoxes(i))							'adds textbox to list of controls
			m_descTextBoxes(i) = New System.Windows.Forms.TextBox
               m_descTextBoxes(i).Location = New Drawing.Point(xDesc, (rowIndex + 1) * rowHeight + topStart)
               m_descTextBoxes(i).Width = widthDesc
			m_descTextBoxes(i).ReadOnly = True
			' The handler watches MouseDown and treats Clicks above 1 as the double click.
			AddHandler m_descTextBoxes(i).MouseDown, AddressOf DescTextBoxDoubleClick
			Panel.Controls.Add(m_descTextBoxes(i))							'adds textbox to list of controls
			rowIndex = rowIndex + 1                                         'next variable at next position
		Next

		m_initialized = True
	End Sub


	Private Sub DescTextBoxDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		If (e.Button <> System.Windows.Forms.MouseButtons.Left) Then Exit Sub
		If (e.Clicks <= 1) Then Exit Sub										'not a double click
           If (m_numRows = 0) Then Exit Sub

           Dim row As Integer = -1
		For i As Integer = 0 To m_numRows - 1									'figure out which category this textbox is associated with
			If (sender Is m_descTextBoxes(i)) Then
				row = i
			End If
		Next
		If (row < 0) Then Exit Sub												'sender is not found in list of textboxes

           Dim editor As PD_EditBox
           editor = New PD_EditBox()
           If (IsNothing(editor)) Then Exit Sub

		Dim result As System.Windows.Forms.DialogResult
           ' Read-only rows open the viewer and ignore its result; editable rows take the new
           ' text only when the editor returns OK.
           If (m_descTextBoxes(row).ReadOnly) Then
			editor.setTitle("Process Port Description Viewer")
               editor.setText(m_descTextBoxes(row).Text)
			editor.setReadOnly(True)
               result = editor.ShowDialog()
		Else
			editor.setTitle("Process Port Description Editor")
               editor.setText(m_descTextBoxes(row).Text)
               result = editor.ShowDialog()
               If (result = DialogResult.OK) Then
                   m_descTextBoxes(row).Text = editor.getText()				'push back the new text into textarea
               End If
		End If

	End Sub


	Private Sub resized(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		' Widths follow the window's change from its default width. Clamping at -100 keeps the
		' description column at 192 or more and the panel at 354 or more; a 574-wide window
		' gives 392 and 554.
		Dim diff As Integer = Me.Size.Width - DEF_WIN_WIDTH
		If (diff < -100) Then												'cap available widths (at right place in case window changed size)
			diff = -100
		End If
		Dim diffh As Integer = Me.Size.Height - DEF_WIN_HEIGHT
		' The panel height likewise never drops below 154.
		If (diffh < -30) Then
			diffh = -30
		End If

           'write out the new positions of the various objects
		Label_Desc.Width = DEF_DESC_SIZE + diff
		Panel.Width = DEF_PANEL_WIDTH + diff
		Panel.Height = DEL_PANEL_HEIGHT + diffh
		' The buttons are placed after the panel height is set so they follow its bottom edge.
		Button_OK.Top = Panel.Top + Panel.Height + 6						'separate buttons from panel
		Button_Cancel.Top = Button_OK.Top
		Button_OK.Left = CInt(Me.Width / 2 - Button_OK.Width - 2)			'separate butons by 4 pixels
		Button_Cancel.Left = CInt(Me.Width / 2 + 2)
		' Only the description column stretches; ID and name boxes keep their widths.
		For i As Integer = 0 To m_numRows - 1
			m_descTextBoxes(i).Width = Label_Desc.Width						'width matches the description label size
		Next
	End Sub


	Public Sub setTitle(ByVal str As String)
		Me.Text = str
	End Sub


	''' <summary>
	''' Returns True only when the dialog closes with OK; Cancel, Escape or closing the window
	''' give False.
	''' </summary>
	Public Function showWidget() As Boolean
		If (m_initialized = False) Then init()

		Button_Cancel.Select()												'buttons don't look good with focus
		Dim result As DialogResult = Me.ShowDialog()
		If (result = System.Windows.Forms.DialogResult.OK) Then
			Return True
		End If
		Return False
	End Function


	''' <summary>
	''' Ignored once init has run, including a run started by an earlier get or set call.
	''' </summary>
	Public Sub setNumRows(ByVal rows As Integer, ByVal inRows As Integer)
		If (m_initialized = True) Then
			Exit Sub
		End If
		' Counts above MAX_ROWS are cut silently, so those ports are never shown.
		If (rows > MAX_ROWS) Then
			rows = MAX_ROWS
		End If
		m_numRows = rows
		m_numInRows = inRows
		init()
	End Sub


	Public Sub setPortID(ByVal row As Integer, ByVal id As Integer)
		If (m_initialized = False) Then init()
		' Only the upper bound is checked; callers must pass a row of 0 or more.
		If (row >= m_numRows) Then
			Exit Sub														'value doesn't exist
		End If

		m_portIDTextBoxes(row).Text = CStr(id)
		m_portIDTextBoxes(row).ReadOnly = True								'can't change ID values
	End Sub


	Public Function getVarName(ByVal row As Integer) As String
		If (m_initialized = False) Then init()
		If (row >= m_numRows) Then
			Return ""														'value doesn't exist
		End If
		Return m_nameTextBoxes(row).Text
	End Function


	Public Sub setVarName(ByVal row As Integer, ByVal name As String, ByVal valueReadOnly As Boolean)
		If (m_initialized = False) Then init()
		If (row >= m_numRows) Then
			Exit Sub														'value doesn't exist
		End If

		m_nameTextBoxes(row).Text = name
		m_nameTextBoxes(row).ReadOnly = valueReadOnly
	End Sub


	Public Function getDesc(ByVal row As Integer) As String
		If (m_initialized = False) Then init()
		If (row >= m_numRows) Then
			Return ""														'value doesn't exist
		End If
		Return m_descTextBoxes(row).Text
	End Function


	Public Sub setDesc(ByVal row As Integer, ByVal val As String, ByVal valueReadOnly As Boolean)
		If (m_initialized = False) Then init()
		If (row >= m_numRows) Then
			Exit Sub														'value doesn't exist
		End If

		m_descTextBoxes(row).Text = val
		m_descTextBoxes(row).ReadOnly = valueReadOnly
	End Sub

End Class
