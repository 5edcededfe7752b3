' Manages a MonthCalendar on a designed form, keeping the calendar's settings as a sparse list of
' named string properties with an entry only where a value differs from its default, and moving
' values between that list and the live control. setControl and saveControlUI copy the control
' into the list, assignPropertiesToControl copies the list back onto the control, and
' getDynamicPropertyValue and setDynamicPropertyValue read or write one named value as text. A
' nested wrapper is handed to the property grid. Its setters change the real calendar, read the
' before and after text through this manager, and report the change to the owning form. Dates are
' kept in order throughout: MinDate is not after MaxDate, and the selection is clamped inside that
' range with start not after end.
Imports System.ComponentModel

Public Class PD_MonthCalendarMgr
	Inherits PD_WidgetMgr

	''' <summary>
	''' Defaults for the stored properties. A control value equal to one of these is left out of the
	''' property list, and getDefPropValue hands them out as text. The color defaults are system
	''' color names.
	''' </summary>
	Private Const DEF_BACK_COLOR As String = "Window"
	Private Const DEF_CALENDAR_DIM_X As Integer = 1
	Private Const DEF_CALENDAR_DIM_Y As Integer = 1
	Private Const DEF_FIRST_DAY_OF_WEEK As String = "Default"
	Private Const DEF_FORE_COLOR As String = "WindowText"
	''' <summary>
	''' Unlike the other defaults this one is a Date literal. Where a string is needed it is
	''' converted implicitly, and CDate on it leaves it unchanged.
	''' </summary>
	Private Const DEF_MAX_DATE As Date = #12/31/9998#
	Private Const DEF_MAX_SELECTION_COUNT As Integer = 7
	''' <summary>
	''' Kept as text and turned into a Date with CDate wherever it is compared or applied.
	''' </summary>
	Private Const DEF_MIN_DATE As String = "01/01/1753"
	Private Const DEF_SCROLL_CHANGE As Integer = 0
	Private Const DEF_TITLE_BACK_COLOR As String = "ActiveCaption"
	Private Const DEF_TITLE_FORE_COLOR As String = "ActiveCaptionText"
	Private Const DEF_TRAILING_FORE_COLOR As String = "GrayText"

	'Class used to provide a wrapper around the widget for editing properties
	Private Class PD_PropEditWrapper
		Inherits MonthCalendar

		''' <summary>
		''' The form, manager and real calendar that the wrapper forwards to. The wrapper inherits
		''' MonthCalendar so the property grid sees a calendar's shape, but every shadowed property
		''' reads and writes m_widget or the manager, never the wrapper's own base state.
		''' </summary>
		Private m_form As PD_WinForm = Nothing
		Private m_widgetMgr As PD_WidgetMgr = Nothing
		Private m_widget As MonthCalendar = Nothing

		''' <summary>
		''' If any argument is Nothing the constructor returns at once and all three fields stay
		''' Nothing, so the wrapper then has nothing to forward to.
		''' </summary>
		Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, _
						ByRef widget As MonthCalendar)
			If IsNothing(form) Then Exit Sub
			If IsNothing(widgetMgr) Then Exit Sub
			If IsNothing(widget) Then Exit Sub
			m_form = form
			m_widgetMgr = widgetMgr
			m_widget = widget
		End Sub

		''' <summary>
		''' Properties marked Browsable(False) are hidden from the grid and pass straight through to
		''' the calendar with no edit recorded.
		''' </summary>
		<Browsable(False)> _
		 Public Shadows Property AccessibleDescription() As String
			Get
				Return m_widget.AccessibleDescription
			End Get
			Set(ByVal value As String)
				m_widget.AccessibleDescription = value
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property AccessibleName() As String
			Get
				Return m_widget.AccessibleName
			End Get
			Set(ByVal value As String)
				m_widget.AccessibleName = value
			End Set
		End Property

		''' <summary>
		''' The role is exposed as the decimal text of the enum's integer value. The setter parses
		''' that text back with CInt, so non-numeric text throws.
		''' </summary>
		<Browsable(False)> _
		Public Shadows Property AccessibleRole() As String
			Get
				Return CStr(CType(m_widget.AccessibleRole, Integer))
			End Get
			Set(ByVal value As String)
				m_widget.AccessibleRole = CType(CInt(value), System.Windows.Forms.AccessibleRole)
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property AllowDrop() As Boolean
			Get
				Return m_widget.AllowDrop
			End Get
			Set(ByVal value As Boolean)
				m_widget.AllowDrop = value
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property Anchor() As AnchorStyles
			Get
				Return m_widget.Anchor
			End Get
			Set(ByVal Value As AnchorStyles)
				m_widget.Anchor = Value
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property AnnuallyBoldedDates() As DateTime()
			Get
				Return m_widget.AnnuallyBoldedDates
			End Get
			Set(ByVal value As DateTime())
				m_widget.AnnuallyBoldedDates = value
			End Set
		End Property

		''' <summary>
		''' Pattern shared by the visible setters: exit when the value is unchanged so no empty edit
		''' is recorded, read the old value as text through the manager, assign the new value to the
		''' calendar, and read the text again. Then pass the names, old texts, new texts and the
		''' count of entries to the form and repaint. Reading after the assignment records what the
		''' control accepted, not what was asked for.
		''' </summary>
		<AlwaysVisible()> _
		 <Browsable(True)> _
		 Public Shadows Property BackColor() As Color
			Get
				Return m_widget.BackColor
			End Get
			Set(ByVal Value As Color)
				' VB array bounds are upper indices, so (1) gives two slots. Only slot 0 is used,
				' and the count passed to the form is 1.
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If m_widget.BackColor.Equals(Value) Then Exit Property

				propNames(0) = "BackColor"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.BackColor = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<AlwaysVisible()> _
		 <Browsable(True)> _
		 Public Shadows Property BackgroundImage() As Drawing.Image
			Get
				Return m_widget.BackgroundImage
			End Get
			Set(ByVal Value As Drawing.Image)
				' This is a reference comparison, so a different Image object with the same pixels
				' still counts as a change.
				If m_widget.BackgroundImage Is Value Then Exit Property

				Dim imgHandle As Integer
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				propNames(0) = "BackgroundImage"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.BackgroundImage = Value

                ' The new value is stored as a handle into the form's image depository rather than
                ' read back through the manager. A negative handle means the image is not there
                ' yet, so it is added and the returned handle is used.
                imgHandle = m_form.getImageHandleFromImageDepository(Value)

                If imgHandle < 0 Then imgHandle = m_form.addImageToImageDepository(Value)

                newVals(0) = CStr(PD_WinTypeMgr.strToInt(CStr(imgHandle)))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(True)> _
		<AlwaysVisible()> _
	   Public Shadows Property CalendarDimensions() As Drawing.Size
			Get
				Return m_widget.CalendarDimensions
			End Get
			Set(ByVal Value As Drawing.Size)
				' Two stored names, CalendarDimX and CalendarDimY, stand for the one Size value,
				' so both are captured before and after and the edit carries two entries.
				Dim propNames(2) As String
				Dim vals(2) As String
				Dim newVals(1) As String

				If m_widget.CalendarDimensions.Equals(Value) Then Exit Property

				propNames(0) = "CalendarDimX"
				propNames(1) = "CalendarDimY"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))
				m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, vals(1))

				m_widget.CalendarDimensions = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))
				m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, newVals(1))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 2)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property CausesValidation() As Boolean
			Get
				Return m_widget.CausesValidation
			End Get
			Set(ByVal Value As Boolean)
				m_widget.CausesValidation = Value
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property ContextMenu() As ContextMenu
			Get
				Return m_widget.ContextMenu
			End Get
			Set(ByVal Value As ContextMenu)
				m_widget.ContextMenu = Value
			End Set
		End Property

		<AlwaysVisible()> _
		<Browsable(True)> _
		Public Shadows Property Cursor() As System.Windows.Forms.Cursor
			Get
				Return m_widget.Cursor
			End Get
			Set(ByVal Value As System.Windows.Forms.Cursor)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If m_widget.Cursor.Equals(Value) Then Exit Property

				propNames(0) = "Cursor"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.Cursor = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property DataBindings() As ControlBindingsCollection
			Get
				Return m_widget.DataBindings
			End Get
			Set(ByVal Value As ControlBindingsCollection)
			End Set
		End Property

		<AlwaysVisible()> _
		<Browsable(True)> _
		Public Shadows Property Dock() As DockStyle
			Get
				Return m_widget.Dock
			End Get
			Set(ByVal Value As DockStyle)
				' Changing Dock can move and resize the calendar, so position and size are
				' recorded along with Dock. Five names fill slots 0 to 4 of the six-slot arrays
				' and the count is 5.
				If m_widget.Dock.Equals(Value) Then Exit Property

				Dim propNames(5) As String
				Dim vals(5) As String
				Dim newVals(5) As String

				propNames(0) = "Dock"
				propNames(1) = "PosX"
				propNames(2) = "PosY"
				propNames(3) = "SizeX"
				propNames(4) = "SizeY"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))
				m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, vals(1))
				m_widgetMgr.getDynamicPropertyValue(propNames(2), Nothing, vals(2))
				m_widgetMgr.getDynamicPropertyValue(propNames(3), Nothing, vals(3))
				m_widgetMgr.getDynamicPropertyValue(propNames(4), Nothing, vals(4))

				m_widget.Dock = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))
				m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, newVals(1))
				m_widgetMgr.getDynamicPropertyValue(propNames(2), Nothing, newVals(2))
				m_widgetMgr.getDynamicPropertyValue(propNames(3), Nothing, newVals(3))
				m_widgetMgr.getDynamicPropertyValue(propNames(4), Nothing, newVals(4))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 5)

				m_form.Refresh()
			End Set
		End Property

		<AlwaysVisible()> _
		<Browsable(True)> _
		Public Shadows Property Enabled() As Boolean
			Get
				' Enabled and Visible go through the manager's shared helpers instead of the
				' calendar's own property. Their old and new values are written directly as TRUE
				' or FALSE rather than fetched through getDynamicPropertyValue.
				Return PD_WidgetMgr.isEnabledControl(m_widget)
			End Get
			Set(ByVal Value As Boolean)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value) Then Exit Property

				propNames(0) = "Enabled"
				If PD_WidgetMgr.isEnabledControl(m_widget) Then
					vals(0) = "TRUE"
				Else
					vals(0) = "FALSE"
				End If

				' The state is read again after the call, so newVals reflects what the helper
				' actually left on the control.
				PD_WidgetMgr.setEnabledControlStr(m_widget, Value)

				If PD_WidgetMgr.isEnabledControl(m_widget) Then
					newVals(0) = "TRUE"
				Else
					newVals(0) = "FALSE"
				End If

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<AlwaysVisible()> _
		<Browsable(True)> _
		Public Shadows Property FirstDayOfWeek() As Day
			Get
				Return m_widget.FirstDayOfWeek
			End Get
			Set(ByVal value As Day)
				If m_widget.FirstDayOfWeek.Equals(Value) Then Exit Property

				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				propNames(0) = "FirstDayOfWeek"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.FirstDayOfWeek = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<AlwaysVisible()> _
		<Browsable(True)> _
		Public Shadows Property Font() As System.Drawing.Font
			Get
				Return m_widget.Font
			End Get
			Set(ByVal Value As System.Drawing.Font)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If m_widget.Font.Equals(Value) Then Exit Property

				propNames(0) = "Font"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.Font = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<AlwaysVisible()> _
		<Browsable(True)> _
 Public Shadows Property ForeColor() As Color
			Get
				Return m_widget.ForeColor
			End Get
			Set(ByVal Value As Color)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If m_widget.ForeColor.Equals(Value) Then Exit Property

				propNames(0) = "ForeColor"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.ForeColor = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(False)> _
		 Public Shadows Property ImeMode() As ImeMode
			Get
				Return m_widget.ImeMode
			End Get
			Set(ByVal Value As ImeMode)
				m_widget.ImeMode = Value
			End Set
		End Property

		<Browsable(True)> _
		<AlwaysVisible()> _
	   Public Shadows Property Location() As System.Drawing.Point
			Get
				Return m_widget.Location
			End Get
			Set(ByVal Value As System.Drawing.Point)
				' Location is stored as PosX and PosY. As with CalendarDimensions, both are
				' captured and the count is 2.
				Dim propNames(2) As String
				Dim vals(2) As String
				Dim newVals(1) As String

				If m_widget.Location.Equals(Value) Then Exit Property

				propNames(0) = "PosX"
				propNames(1) = "PosY"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))
				m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, vals(1))

				m_widget.Location = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))
				m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, newVals(1))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 2)

				m_form.Refresh()
			End Set
		End Property

		<AlwaysVisible()> _
		<Browsable(True)> _
		 Public Shadows Property MaxDate() As DateTime
			Get
				Return m_widget.MaxDate
			End Get
			Set(ByVal Value As DateTime)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				' The calendar refuses a MaxDate earlier than its current MinDate. Such an
				' exception leaves this setter before any edit is recorded.
				If m_widget.MaxDate.Equals(Value) Then Exit Property

				propNames(0) = "MaxDate"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.MaxDate = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(True)> _
		 <AlwaysVisible()> _
	   Public Shadows Property MaxSelectionCount() As Integer
			Get
				Return m_widget.MaxSelectionCount
			End Get
			Set(ByVal value As Integer)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If m_widget.MaxSelectionCount.Equals(Value) Then Exit Property

				propNames(0) = "MaxSelectionCount"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.MaxSelectionCount = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<AlwaysVisible()> _
		<Browsable(True)> _
		 Public Shadows Property MinDate() As DateTime
			Get
				Return m_widget.MinDate
			End Get
			Set(ByVal Value As DateTime)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If m_widget.MinDate.Equals(Value) Then Exit Property

				propNames(0) = "MinDate"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.MinDate = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property MonthlyBoldedDates() As DateTime()
			Get
				Return m_widget.MonthlyBoldedDates
			End Get
			Set(ByVal value As DateTime())
				m_widget.MonthlyBoldedDates = value
			End Set
		End Property

		<Browsable(True)> _
		<AlwaysVisible()> _
		<CategoryAttribute("Design")> _
		<DescriptionAttribute("The unique name of the UI component")> _
		Public Shadows Property Name() As String
			Get
				Return m_widget.Name
			End Get

			Set(ByVal value As String)
				Dim propNames(1) As String
				Dim oldVals(1) As String
				Dim newVals(1) As String

				' Name is not read through the manager: the old and new values recorded are the
				' names themselves.
				If m_widget.Name.Equals(value) Then Exit Property

				' Validation happens before anything changes, so a rejected name leaves the
				' calendar as it was and records nothing.
				If Not PD_WidgetMgr.checkValidNewControlName(value, m_widget, m_form, True) Then Exit Property

				propNames(0) = "Name"

				oldVals(0) = m_widget.Name
				m_widget.Name = value
				newVals(0) = value

				' Unlike the other setters, the first two arguments differ here (old name, then
				' new name), since this edit renames the widget.
				m_form.addEditPropCommand(oldVals(0), newVals(0), propNames, oldVals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property RightToLeft() As RightToLeft
			Get
				Return m_widget.RightToLeft
			End Get
			Set(ByVal Value As RightToLeft)
				m_widget.RightToLeft = Value
			End Set
		End Property

		<Browsable(True)> _
		 <AlwaysVisible()> _
	   Public Shadows Property ScrollChange() As Integer
			Get
				Return m_widget.ScrollChange
			End Get
			Set(ByVal value As Integer)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If m_widget.ScrollChange.Equals(Value) Then Exit Property

				propNames(0) = "ScrollChange"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.ScrollChange = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<AlwaysVisible()> _
		<Browsable(True)> _
		 Public Shadows Property SelectionEnd() As DateTime
			Get
				Return m_widget.SelectionEnd
			End Get
			Set(ByVal Value As DateTime)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If m_widget.SelectionEnd.Equals(Value) Then Exit Property

				propNames(0) = "SelectionEnd"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.SelectionEnd = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(False)> _
		 Public Shadows Property SelectionRange() As SelectionRange
			Get
				Return m_widget.SelectionRange
			End Get
			Set(ByVal value As SelectionRange)
				m_widget.SelectionRange = value
			End Set
		End Property

		<AlwaysVisible()> _
		<Browsable(True)> _
	Public Shadows Property SelectionStart() As DateTime
			Get
				Return m_widget.SelectionStart
			End Get
			Set(ByVal Value As DateTime)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If m_widget.SelectionStart.Equals(Value) Then Exit Property

				propNames(0) = "SelectionStart"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.SelectionStart = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(True)> _
		<AlwaysVisible()> _
	   Public Shadows Property ShowToday() As Boolean
			Get
				Return m_widget.ShowToday
			End Get
			Set(ByVal value As Boolean)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If m_widget.ShowToday.Equals(Value) Then Exit Property

				propNames(0) = "ShowToday"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.ShowToday = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(True)> _
		<AlwaysVisible()> _
	   Public Shadows Property ShowTodayCircle() As Boolean
			Get
				Return m_widget.ShowTodayCircle
			End Get
			Set(ByVal value As Boolean)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If m_widget.ShowTodayCircle.Equals(Value) Then Exit Property

				propNames(0) = "ShowTodayCircle"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.ShowTodayCircle = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(True)> _
		<AlwaysVisible()> _
	  Public Shadows Property ShowWeekNumbers() As Boolean
			Get
				Return m_widget.ShowWeekNumbers
			End Get
			Set(ByVal value As Boolean)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If m_widget.ShowWeekNumbers.Equals(Value) Then Exit Property

				propNames(0) = "ShowWeekNumbers"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.ShowWeekNumbers = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(True)> _
		<AlwaysVisible()> _
		Public Shadows Property Size() As System.Drawing.Size
			Get
				Return m_widget.Size
			End Get
			Set(ByVal Value As System.Drawing.Size)
				Dim propNames(2) As String
				Dim vals(2) As String
				Dim newVals(1) As String

				If m_widget.Size.Equals(Value) Then Exit Property

				propNames(0) = "SizeX"
				propNames(1) = "SizeY"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))
				m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, vals(1))

				m_widget.Size = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))
				m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, newVals(1))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 2)

				m_form.Refresh()
			End Set
		End Property

		<AlwaysVisible()> _
		<Browsable(True)> _
		Public Shadows Property TabIndex() As Integer
			Get
				Return m_widget.TabIndex
			End Get
			Set(ByVal Value As Integer)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If m_widget.TabIndex.Equals(Value) Then Exit Property

				propNames(0) = "TabIndex"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, vals(0))

				m_widget.TabIndex = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property TabStop() As Boolean
			Get
				Return m_widget.TabStop
			End Get
			Set(ByVal Value As Boolean)
				m_widget.TabStop = Value
			End Set
		End Property

		<Browsable(False)> _
		Public Shadows Property Tag() As Object
			Get
				Return m_widget.Tag
			End Get
			Set(ByVal Value As Object)
				m_widget.Tag = Value
			End Set
		End Property

		<AlwaysVisible()> _
		<Browsable(True)> _
		Public Shadows Property Text() As String
			Get
				Return m_widget.Text
			End Get
			Set(ByVal Value As String)
				Dim propNames(1) As String
				Dim oldVals(1) As String
				Dim newVals(1) As String

				If m_widget.Text.Equals(Value) Then Exit Property

				propNames(0) = "Text"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldVals(0))

				m_widget.Text = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldVals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(True)> _
		<AlwaysVisible()> _
	   Public Shadows Property TitleForeColor() As Drawing.Color
			Get
				Return m_widget.TitleForeColor
			End Get
			Set(ByVal value As Drawing.Color)
				Dim propNames(1) As String
				Dim oldVals(1) As String
				Dim newVals(1) As String

				If m_widget.TitleForeColor.Equals(Value) Then Exit Property

				propNames(0) = "TitleForeColor"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldVals(0))

				m_widget.TitleForeColor = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldVals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(True)> _
		<AlwaysVisible()> _
	   Public Shadows Property TitleBackColor() As Drawing.Color
			Get
				Return m_widget.TitleBackColor
			End Get
			Set(ByVal value As Drawing.Color)
				Dim propNames(1) As String
				Dim oldVals(1) As String
				Dim newVals(1) As String

				If m_widget.TitleBackColor.Equals(Value) Then Exit Property

				propNames(0) = "TitleBackColor"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldVals(0))

				m_widget.TitleBackColor = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldVals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<AlwaysVisible()> _
		<Browsable(True)> _
		<CategoryAttribute("Behavior")> _
		<DescriptionAttribute("The tool tip text that appears when the mouse hovers over the UI component")> _
		Public Shadows Property ToolTip() As String
			Get
				' ToolTip has no calendar property behind it and is read and written only through
				' the manager under the name ToolTip.
				Dim val As String

				m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, val)

				Return val
			End Get
			Set(ByVal Value As String)
				Dim propNames(1) As String
				Dim oldVals(1) As String
				Dim newVals(1) As String
				Dim val As String

				m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, val)

				' StrComp gives 0 when the texts match exactly, so assigning the same text records
				' nothing.
				If StrComp(val, Value) = 0 Then Exit Property

				propNames(0) = "ToolTip"

				oldVals(0) = val
				' The new text is recorded as given rather than read back, since there is no
				' calendar property to read it from.
				m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
				newVals(0) = Value

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldVals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(True)> _
		<AlwaysVisible()> _
	   Public Shadows Property TrailingForeColor() As Drawing.Color
			Get
				Return m_widget.TrailingForeColor
			End Get
			Set(ByVal value As Drawing.Color)
				Dim propNames(1) As String
				Dim oldVals(1) As String
				Dim newVals(1) As String

				If m_widget.TrailingForeColor.Equals(Value) Then Exit Property

				propNames(0) = "TrailingForeColor"

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, oldVals(0))

				m_widget.TrailingForeColor = Value

				m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, newVals(0))

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, oldVals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

		<Browsable(True)> _
		<AlwaysVisible()> _
		Public Shadows Property Visible() As Boolean
			Get
				Return PD_WidgetMgr.isVisibleControl(m_widget)
			End Get
			Set(ByVal Value As Boolean)
				Dim propNames(1) As String
				Dim vals(1) As String
				Dim newVals(1) As String

				If PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value) Then Exit Property

				propNames(0) = "Visible"
				If PD_WidgetMgr.isVisibleControl(m_widget) Then
					vals(0) = "TRUE"
				Else
					vals(0) = "FALSE"
				End If

				PD_WidgetMgr.setVisibleControlStr(m_widget, Value)

				If PD_WidgetMgr.isVisibleControl(m_widget) Then
					newVals(0) = "TRUE"
				Else
					newVals(0) = "FALSE"
				End If

				m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, vals, newVals, 1)

				m_form.Refresh()
			End Set
		End Property

	End Class

	''' <summary>
	''' Names the property grid page and places the grid among this manager's controls.
	''' </summary>
	Public Sub New()
		MyBase.New()
		InitializeComponent()
		m_propertyGrid.Text = "MonthCalendar Property Page"

		Controls.Add(m_propertyGrid)
	End Sub

	''' <summary>
	''' On closing, the grid is told first, then the optional close callback runs if one was set.
	''' </summary>
	Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
		m_propertyGrid.gridClosing()

		If Not IsNothing(m_ppgCloseEventHandler) Then
			m_ppgCloseEventHandler()
		End If
	End Sub

	Protected Overrides Function defForeColorName() As String
		Return (DEF_FORE_COLOR)
	End Function

	Protected Overrides Function defBackColorName() As String
		Return (DEF_BACK_COLOR)
	End Function

	''' <summary>
	''' Returns the default text for a named property. The base class answers first, and only when
	''' it returns Nothing are the calendar names checked. Unknown names give an empty string, not
	''' Nothing.
	''' </summary>
	Overrides Function getDefPropValue(ByVal name As String) As String
		Dim val As String

		val = MyBase.getDefPropValue(name)
		If Not IsNothing(val) Then Return (val)

		' StrComp without a compare argument is binary, so names must match in case exactly.
		If StrComp(name, "CalendarDimX") = 0 Then
			Return (CStr(DEF_CALENDAR_DIM_X))
		End If
		If StrComp(name, "CalendarDimY") = 0 Then
			Return (CStr(DEF_CALENDAR_DIM_Y))
		End If

		If StrComp(name, "FirstDayOfWeek") = 0 Then
			Return (DEF_FIRST_DAY_OF_WEEK)
		End If

		' DEF_MAX_DATE is a Date, so it leaves here as its implicitly converted text.
		If StrComp(name, "MaxDate") = 0 Then
			Return (DEF_MAX_DATE)
		End If

		If StrComp(name, "MaxSelectionCount") = 0 Then
			Return (CStr(DEF_MAX_SELECTION_COUNT))
		End If

		If StrComp(name, "MinDate") = 0 Then
			Return (DEF_MIN_DATE)
		End If

		If StrComp(name, "ScrollChange") = 0 Then
			Return (CStr(DEF_SCROLL_CHANGE))
		End If

		' The selection defaults to today, moved to the default MinDate or MaxDate if today falls
		' outside that range. The result is short-date text in the current culture.
		If StrComp(name, "SelectionEnd") = 0 Then
			If Date.Today < CDate(DEF_MIN_DATE) Then _
				Return (DEF_MIN_DATE)

			If Date.Today > CDate(DEF_MAX_DATE) Then _
				Return (DEF_MAX_DATE)

			Return (Date.Today.ToShortDateString().ToString())
		End If

		If StrComp(name, "SelectionStart") = 0 Then
			If Date.Today < CDate(DEF_MIN_DATE) Then _
				Return (DEF_MIN_DATE)

			If Date.Today > CDate(DEF_MAX_DATE) Then _
				Return (DEF_MAX_DATE)

			Return (Date.Today.ToShortDateString().ToString())
		End If

		If StrComp(name, "ShowToday") = 0 Then
			Return ("TRUE")
		End If
		If StrComp(name, "ShowTodayCircle") = 0 Then
			Return ("TRUE")
		End If
		If StrComp(name, "ShowWeekNumbers") = 0 Then
			Return ("FALSE")
		End If

		If StrComp(name, "TitleBackColor") = 0 Then
			Return (DEF_TITLE_BACK_COLOR)
		End If
		If StrComp(name, "TitleForeColor") = 0 Then
			Return (DEF_TITLE_FORE_COLOR)
		End If
		If StrComp(name, "TrailingForeColor") = 0 Then
			Return (DEF_TRAILING_FORE_COLOR)
		End If
		' TrailForeColor is an alias of TrailingForeColor and shares its default.
		If StrComp(name, "TrailForeColor") = 0 Then
			Return (DEF_TRAILING_FORE_COLOR)
		End If

		Return ("")
	End Function

	''' <summary>
	''' Attaches a calendar, or Nothing to detach, and rebuilds the stored calendar properties from
	''' it, keeping an entry only where the control differs from its default.
	''' </summary>
	Overrides Sub setControl(ByVal ctrl As Control, ByVal assignToUI As Boolean)
		If Not IsNothing(ctrl) Then
			' The check is on the exact runtime type name, so an object of a subclass of
			' MonthCalendar is refused with a message box and nothing else happens.
			If StrComp(ctrl.GetType.Name.ToString(), "MonthCalendar") <> 0 Then
				MessageBox.Show("Internal Error: Control not a MonthCalendar", "Internal Error")
				Exit Sub
			End If
		End If

		' Called before the calendar-specific work. The steps below read m_control and m_form,
		' which this method never assigns itself.
		MyBase.setControl(ctrl, assignToUI)

		Dim mcalendar As MonthCalendar
		Dim str As String

		' CType of Nothing yields Nothing, so the following check also covers the detach case.
		mcalendar = CType(ctrl, MonthCalendar)

		If Not IsNothing(mcalendar) Then
			' The grid gets both the real calendar and a fresh wrapper bound to it, so grid edits
			' run through the wrapper's recording setters.
			Me.m_propertyGrid.setWidget(m_form, mcalendar, _
					New PD_MonthCalendarMgr.PD_PropEditWrapper(m_form, Me, mcalendar), _
					Me)
		End If

		' Detaching clears every calendar-specific entry, including the TrailForeColor alias.
		If IsNothing(ctrl) Then
			removeProperty("CalendarDimX")
			removeProperty("CalendarDimY")
			removeProperty("FirstDayOfWeek")
			removeProperty("MaxDate")
			removeProperty("MaxSelectionCount")
			removeProperty("MinDate")
			removeProperty("ScrollChange")
			removeProperty("SelectionEnd")
			removeProperty("SelectionStart")
			removeProperty("ShowToday")
			removeProperty("ShowTodayCircle")
			removeProperty("ShowWeekNumbers")
			removeProperty("TitleForeColor")
			removeProperty("TitleBackColor")
			removeProperty("TrailingForeColor")
			removeProperty("TrailForeColor")
		Else
			' Each entry below is removed when it equals its default and set otherwise. This keeps
			' the list sparse, and a later read with no entry falls back to the default.
			If mcalendar.CalendarDimensions.Width = DEF_CALENDAR_DIM_X Then
				removeProperty("CalendarDimX")
			Else
				setProperty("CalendarDimX", mcalendar.CalendarDimensions.Width)
			End If

			If mcalendar.CalendarDimensions.Height = DEF_CALENDAR_DIM_Y Then
				removeProperty("CalendarDimY")
			Else
				setProperty("CalendarDimY", mcalendar.CalendarDimensions.Height)
			End If

			' FirstDayOfWeek is compared by the name PD_WinTypeMgr gives for the day against the
			' text Default.
			If StrComp(PD_WinTypeMgr.getDayOfWeekName(mcalendar.FirstDayOfWeek), DEF_FIRST_DAY_OF_WEEK) = 0 Then
				removeProperty("FirstDayOfWeek")
			Else
				setProperty("FirstDayOfWeek", PD_WinTypeMgr.getDayOfWeekName(mcalendar.FirstDayOfWeek))
			End If

			If mcalendar.MaxDate = CDate(DEF_MAX_DATE) Then
				removeProperty("MaxDate")
			Else
				setProperty("MaxDate", mcalendar.MaxDate.ToShortDateString().ToString())
			End If

			If mcalendar.MaxSelectionCount = DEF_MAX_SELECTION_COUNT Then
				removeProperty("MaxSelectionCount")
			Else
				setProperty("MaxSelectionCount", mcalendar.MaxSelectionCount)
			End If

			If mcalendar.MinDate = CDate(DEF_MIN_DATE) Then
				removeProperty("MinDate")
			Else
				setProperty("MinDate", mcalendar.MinDate.ToShortDateString().ToString())
			End If

			' The literal 0 here equals DEF_SCROLL_CHANGE.
			If mcalendar.ScrollChange = 0 Then
				removeProperty("ScrollChange")
			Else
				setProperty("ScrollChange", mcalendar.ScrollChange)
			End If

			' Selection dates equal to today are not stored, matching the today-based defaults
			' used when reading back. A selection left on today's date therefore follows the
			' current day each time it is applied.
			If mcalendar.SelectionEnd = Date.Today Then
				removeProperty("SelectionEnd")
			Else
				setProperty("SelectionEnd", mcalendar.SelectionEnd.ToShortDateString().ToString())
			End If

			If mcalendar.SelectionStart = Date.Today Then
				removeProperty("SelectionStart")
			Else
				setProperty("SelectionStart", mcalendar.SelectionStart.ToShortDateString().ToString())
			End If

			' Booleans are stored only in their non-default form: ShowToday and ShowTodayCircle as
			' FALSE, and ShowWeekNumbers as TRUE.
			If mcalendar.ShowToday Then
				removeProperty("ShowToday")
			Else
				setProperty("ShowToday", "FALSE")
			End If

			If mcalendar.ShowTodayCircle Then
				removeProperty("ShowTodayCircle")
			Else
				setProperty("ShowTodayCircle", "FALSE")
			End If

			If mcalendar.ShowWeekNumbers = False Then
				removeProperty("ShowWeekNumbers")
			Else
				setProperty("ShowWeekNumbers", "TRUE")
			End If

			' Colors are compared by the name PD_WinTypeMgr gives back, so a color is left out
			' only when it resolves to the same name as the default.
			str = PD_WinTypeMgr.getColorName(mcalendar.TitleForeColor)
			If StrComp(str, DEF_TITLE_FORE_COLOR) = 0 Then
				removeProperty("TitleForeColor")
			Else
				setProperty("TitleForeColor", str)
			End If

			str = PD_WinTypeMgr.getColorName(mcalendar.TitleBackColor)
			If StrComp(str, DEF_TITLE_BACK_COLOR) = 0 Then
				removeProperty("TitleBackColor")
			Else
				setProperty("TitleBackColor", str)
			End If

			' TrailForeColor is removed in both branches, so only TrailingForeColor is kept from
			' here on.
			str = PD_WinTypeMgr.getColorName(mcalendar.TrailingForeColor)
			If StrComp(str, DEF_TRAILING_FORE_COLOR) = 0 Then
				removeProperty("TrailingForeColor")
				removeProperty("TrailForeColor")
			Else
				setProperty("TrailingForeColor", str)
				removeProperty("TrailForeColor")
			End If
		End If

		' Without assignToUI the control is left as it is. With it, the control is made enabled
		' and visible and this manager is repainted.
		If Not assignToUI Then Exit Sub

		If Not IsNothing(m_control) Then
			m_control.Enabled = True
			m_control.Visible = True
		End If

		Me.Refresh()
	End Sub

	''' <summary>
	''' Applies the stored list to the control: each property takes its stored value or, when there
	''' is no entry, its default. Integers are clamped to valid ranges, and dates are ordered and
	''' clamped before being assigned. The resulting dates are then written back to the list.
	''' </summary>
	Overrides Sub assignPropertiesToControl()
		Dim mcalendar As MonthCalendar
		Dim val As Color
		Dim dt, dtMin, dtMax, dtSelStart, dtSelEnd As DateTime
		Dim idx As Integer
		Dim ival As Integer

		MyBase.assignPropertiesToControl()

		mcalendar = CType(m_control, MonthCalendar)
		If IsNothing(mcalendar) Then Exit Sub

		' Width and height are set one at a time, each keeping the other's current value. A stored
		' 0 or negative value, such as CalendarDimX "0", becomes 1.
		idx = findPropertyIndex("CalendarDimX")
		If idx >= 0 Then
			ival = PD_WinTypeMgr.strToInt(m_propList(idx).value)

			If ival < 1 Then ival = 1

			mcalendar.CalendarDimensions = New System.Drawing.Size(ival, mcalendar.CalendarDimensions.Height)
		Else
			mcalendar.CalendarDimensions = New System.Drawing.Size(DEF_CALENDAR_DIM_X, mcalendar.CalendarDimensions.Height)
		End If

		idx = findPropertyIndex("CalendarDimY")
		If idx >= 0 Then
			ival = PD_WinTypeMgr.strToInt(m_propList(idx).value)

			If ival < 1 Then ival = 1

			mcalendar.CalendarDimensions = New System.Drawing.Size(mcalendar.CalendarDimensions.Width, ival)
		Else
			mcalendar.CalendarDimensions = New System.Drawing.Size(mcalendar.CalendarDimensions.Width, DEF_CALENDAR_DIM_Y)
		End If

		idx = findPropertyIndex("FirstDayOfWeek")
		If idx >= 0 Then
			mcalendar.FirstDayOfWeek = PD_WinTypeMgr.getDayOfWeekFromName(m_propList(idx).value)
		Else
			mcalendar.FirstDayOfWeek = PD_WinTypeMgr.getDayOfWeekFromName(DEF_FIRST_DAY_OF_WEEK)
		End If

		' If the stored MinDate is later than the stored MaxDate the two are swapped, so the pair
		' applied is always ordered.
		idx = findPropertyIndex("MinDate")
		If idx >= 0 Then
			dtMin = CDate(m_propList(idx).value)
		Else
			dtMin = CDate(DEF_MIN_DATE)
		End If
		idx = findPropertyIndex("MaxDate")
		If idx >= 0 Then
			dtMax = CDate(m_propList(idx).value)
		Else
			dtMax = CDate(DEF_MAX_DATE)
		End If
		If dtMin > dtMax Then
			dt = dtMin
			dtMin = dtMax
			dtMax = dt
		End If
		' MaxDate is first widened to the default maximum so that assigning a MinDate later than
		' the current MaxDate is not refused, and then the real MaxDate is applied. A failure in
		' either assignment is swallowed, and the control keeps whatever limits it reached.
		mcalendar.MaxDate = CDate(DEF_MAX_DATE)
		Try
			mcalendar.MinDate = dtMin
			mcalendar.MaxDate = dtMax
		Catch e As Exception
		End Try

		idx = findPropertyIndex("MaxSelectionCount")
		If idx >= 0 Then
			ival = PD_WinTypeMgr.strToInt(m_propList(idx).value)

			' Clamped to 1 through 365: a stored 400 becomes 365 and a stored 0 becomes 1.
			If ival < 1 Then
				ival = 1
			ElseIf ival > 365 Then
				ival = 365
			End If
			mcalendar.MaxSelectionCount = ival
		Else
			mcalendar.MaxSelectionCount = DEF_MAX_SELECTION_COUNT
		End If

		idx = findPropertyIndex("ScrollChange")
		If idx >= 0 Then
			ival = PD_WinTypeMgr.strToInt(m_propList(idx).value)

			' Negative values become 0, the default. A stored "-3", for example, gives 0.
			If ival < 0 Then
				ival = 0
			End If
			mcalendar.ScrollChange = ival
		Else
			mcalendar.ScrollChange = DEF_SCROLL_CHANGE
		End If

		idx = findPropertyIndex("SelectionStart")
		If idx >= 0 Then
			dtSelStart = CDate(m_propList(idx).value)
		Else
			dtSelStart = Date.Today
		End If
		idx = findPropertyIndex("SelectionEnd")
		If idx >= 0 Then
			dtSelEnd = CDate(m_propList(idx).value)
		Else
			dtSelEnd = Date.Today
		End If

		' Each selection end is clamped into dtMin to dtMax, and the two are then swapped if start
		' is after end. A SelectionStart stored three days before MinDate becomes MinDate itself.
		If dtSelStart < dtMin Then
			dtSelStart = dtMin
		ElseIf dtSelStart > dtMax Then
			dtSelStart = dtMax
		End If

		If dtSelEnd < dtMin Then
			dtSelEnd = dtMin
		ElseIf dtSelEnd > dtMax Then
			dtSelEnd = dtMax
		End If

		If dtSelStart > dtSelEnd Then
			dt = dtSelStart
			dtSelStart = dtSelEnd
			dtSelEnd = dt
		End If

		' The selection is first set to the full range and then to the wanted pair, so the final
		' assignments begin from a known state instead of the previous selection. The calendar's
		' own MaxSelectionCount rule still applies to the final pair.
		mcalendar.SelectionStart = dtMin
		mcalendar.SelectionEnd = dtMax
		mcalendar.SelectionStart = dtSelStart
		mcalendar.SelectionEnd = dtSelEnd

		' The values the control actually holds are written back. Clamping, swapping or a refused
		' assignment is therefore reflected in the list, and values equal to the defaults or to
		' today drop out.
		If mcalendar.MinDate = CDate(DEF_MIN_DATE) Then
			removeProperty("MinDate")
		Else
			setProperty("MinDate", mcalendar.MinDate.ToShortDateString().ToString())
		End If

		If mcalendar.MaxDate = CDate(DEF_MAX_DATE) Then
			removeProperty("MaxDate")
		Else
			setProperty("MaxDate", mcalendar.MaxDate.ToShortDateString().ToString())
		End If

		If mcalendar.SelectionStart = Date.Today Then
			removeProperty("SelectionStart")
		Else
			setProperty("SelectionStart", mcalendar.SelectionStart.ToShortDateString().ToString())
		End If

		If mcalendar.SelectionEnd = Date.Today Then
			removeProperty("SelectionEnd")
		Else
			setProperty("SelectionEnd", mcalendar.SelectionEnd.ToShortDateString().ToString())
		End If

		' With no entry, ShowToday and ShowTodayCircle become True and ShowWeekNumbers False.
		' Stored text is turned into a Boolean by PD_WinTypeMgr.
		idx = findPropertyIndex("ShowToday")
		If idx >= 0 Then
			mcalendar.ShowToday = PD_WinTypeMgr.getBoolFromName(m_propList(idx).value)
		Else
			mcalendar.ShowToday = True
		End If

		idx = findPropertyIndex("ShowTodayCircle")
		If idx >= 0 Then
			mcalendar.ShowTodayCircle = PD_WinTypeMgr.getBoolFromName(m_propList(idx).value)
		Else
			mcalendar.ShowTodayCircle = True
		End If

		idx = findPropertyIndex("ShowWeekNumbers")
		If idx >= 0 Then
			mcalendar.ShowWeekNumbers = PD_WinTypeMgr.getBoolFromName(m_propList(idx).value)
		Else
			mcalendar.ShowWeekNumbers = False
		End If

		' A stored color name is turned into a Color through PD_WinTypeMgr. With no entry, the
		' system color is built from the default name.
		idx = findPropertyIndex("TitleForeColor")
		If idx >= 0 Then
			val = PD_WinTypeMgr.getColorFromName(m_propList(idx).value)
			If Not IsNothing(val) Then mcalendar.TitleForeColor = val
		Else
			mcalendar.TitleForeColor = System.Drawing.Color.FromName(DEF_TITLE_FORE_COLOR)
		End If
		idx = findPropertyIndex("TitleBackColor")
		If idx >= 0 Then
			val = PD_WinTypeMgr.getColorFromName(m_propList(idx).value)
			If Not IsNothing(val) Then mcalendar.TitleBackColor = val
		Else
			mcalendar.TitleBackColor = System.Drawing.Color.FromName(DEF_TITLE_BACK_COLOR)
		End If

		idx = findPropertyIndex("TrailingForeColor")
		If idx >= 0 Then
			val = PD_WinTypeMgr.getColorFromName(m_propList(idx).value)
			If Not IsNothing(val) Then mcalendar.TrailingForeColor = val
		Else
			mcalendar.TrailingForeColor = System.Drawing.Color.FromName(DEF_TRAILING_FORE_COLOR)
		End If
		' A TrailForeColor entry, if present, is applied over TrailingForeColor and then removed,
		' so the alias is folded into the control once.
		idx = findPropertyIndex("TrailForeColor")
		If idx >= 0 Then
			val = PD_WinTypeMgr.getColorFromName(m_propList(idx).value)
			If Not IsNothing(val) Then mcalendar.TrailingForeColor = val
			removeProperty("TrailForeColor")
		End If

		mcalendar.Refresh()
	End Sub

	''' <summary>
	''' Copies the control back into the sparse list, following the same default rules as
	''' setControl. It returns False when the base save fails or there is no control.
	''' </summary>
	Overrides Function saveControlUI() As Boolean
		Dim val As Color
		Dim dt, dtTmp As DateTime

		If Not MyBase.saveControlUI() Then Return (False)

		If IsNothing(m_control) Then Return (False)

		Dim ctrl As MonthCalendar = CType(m_control, MonthCalendar)

		If ctrl.CalendarDimensions.Width = DEF_CALENDAR_DIM_X Then
			removeProperty("CalendarDimX")
		Else
			setProperty("CalendarDimX", ctrl.CalendarDimensions.Width)
		End If

		If ctrl.CalendarDimensions.Height = DEF_CALENDAR_DIM_Y Then
			removeProperty("CalendarDimY")
		Else
			setProperty("CalendarDimY", ctrl.CalendarDimensions.Height)
		End If

		' Here the day is compared as a value against the day that Default resolves to, while
		' setControl compares names. Both drop the entry for the default.
		If ctrl.FirstDayOfWeek.Equals(PD_WinTypeMgr.getDayOfWeekFromName(DEF_FIRST_DAY_OF_WEEK)) Then
			removeProperty("FirstDayOfWeek")
		Else
			setProperty("FirstDayOfWeek", PD_WinTypeMgr.getDayOfWeekName(ctrl.FirstDayOfWeek))
		End If

		' DateTime.Equals compares the full value including time of day, so only an exact match
		' with the default removes the entry.
		dt = ctrl.MaxDate
		If DateTime.Equals(dt, CDate(DEF_MAX_DATE)) = True Then
			removeProperty("MaxDate")
		Else
			setProperty("MaxDate", dt.ToShortDateString().ToString())
		End If

		dt = ctrl.MinDate
		If DateTime.Equals(dt, CDate(DEF_MIN_DATE)) = True Then
			removeProperty("MinDate")
		Else
			setProperty("MinDate", dt.ToShortDateString().ToString())
		End If

		If ctrl.MaxSelectionCount = DEF_MAX_SELECTION_COUNT Then
			removeProperty("MaxSelectionCount")
		Else
			setProperty("MaxSelectionCount", ctrl.MaxSelectionCount)
		End If

		If ctrl.ScrollChange = DEF_SCROLL_CHANGE Then
			removeProperty("ScrollChange")
		Else
			setProperty("ScrollChange", ctrl.ScrollChange)
		End If

		' Date.Today has a zero time of day, so a selection date is dropped only when it equals
		' today at midnight.
		dt = ctrl.SelectionEnd
		dtTmp = Date.Today

		If DateTime.Equals(dt, dtTmp) = True Then
			removeProperty("SelectionEnd")
		Else
			setProperty("SelectionEnd", dt.ToShortDateString().ToString())
		End If

		dt = ctrl.SelectionStart
		dtTmp = Date.Today

		If DateTime.Equals(dt, dtTmp) = True Then
			removeProperty("SelectionStart")
		Else
			setProperty("SelectionStart", dt.ToShortDateString().ToString())
		End If

		If ctrl.ShowToday Then
			removeProperty("ShowToday")
		Else
			setProperty("ShowToday", "FALSE")
		End If

		If ctrl.ShowTodayCircle = True Then
			removeProperty("ShowTodayCircle")
		Else
			setProperty("ShowTodayCircle", "FALSE")
		End If

		If ctrl.ShowWeekNumbers = False Then
			removeProperty("ShowWeekNumbers")
		Else
			setProperty("ShowWeekNumbers", "TRUE")
		End If

		' Colors here are compared as Color values against the default name resolved by
		' PD_WinTypeMgr, and stored by name when they differ.
		val = ctrl.TitleBackColor
		If Color.Equals(val, PD_WinTypeMgr.getColorFromName(DEF_TITLE_BACK_COLOR)) = True Then
			removeProperty("TitleBackColor")
		Else
			setProperty("TitleBackColor", PD_WinTypeMgr.getColorName(ctrl.TitleBackColor))
		End If

		val = ctrl.TitleForeColor
		If Color.Equals(val, PD_WinTypeMgr.getColorFromName(DEF_TITLE_FORE_COLOR)) = True Then
			removeProperty("TitleForeColor")
		Else
			setProperty("TitleForeColor", PD_WinTypeMgr.getColorName(ctrl.TitleForeColor))
		End If

		val = ctrl.TrailingForeColor
		If Color.Equals(val, PD_WinTypeMgr.getColorFromName(DEF_TRAILING_FORE_COLOR)) = True Then
			removeProperty("TrailingForeColor")
			removeProperty("TrailForeColor")
		Else
			setProperty("TrailingForeColor", PD_WinTypeMgr.getColorName(ctrl.TrailingForeColor))
			removeProperty("TrailForeColor")
		End If

		' A save also leaves the control enabled and visible.
		If Not IsNothing(m_control) Then
			m_control.Enabled = True
			m_control.Visible = True
		End If

		Return (True)
	End Function

	''' <summary>
	''' Gives the text form of one property through the ByRef value and returns True when the name
	''' was recognised, with the base names checked first. Integers become text by implicit
	''' conversion; colors, days and booleans become text through PD_WinTypeMgr; dates become
	''' short-date text. Unknown names return False and clear value to an empty string.
	''' </summary>
	Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
		If MyBase.getDynamicPropertyValue(name, args, value) Then Return True

		Dim ctrl As MonthCalendar = CType(m_control, MonthCalendar)
		' With no control, False is returned and value is left as the base call left it.
		If IsNothing(ctrl) Then Return (False)

		If StrComp(name, "CalendarDimX") = 0 Then
			value = ctrl.CalendarDimensions.Width
			Return (True)
		End If

		If StrComp(name, "CalendarDimY") = 0 Then
			value = ctrl.CalendarDimensions.Height
			Return (True)
		End If

		If StrComp(name, "TitleForeColor") = 0 Then
			value = PD_WinTypeMgr.getColorName(ctrl.TitleForeColor)
			Return (True)
		End If

		If StrComp(name, "TitleBackColor") = 0 Then
			value = PD_WinTypeMgr.getColorName(ctrl.TitleBackColor)
			Return (True)
		End If

		If StrComp(name, "TrailingForeColor") = 0 Then
			value = PD_WinTypeMgr.getColorName(ctrl.TrailingForeColor)
			Return (True)
		End If

		If StrComp(name, "FirstDayOfWeek") = 0 Then
			value = PD_WinTypeMgr.getDayOfWeekName(ctrl.FirstDayOfWeek)
			Return (True)
		End If

		If StrComp(name, "MinDate") = 0 Then
			value = ctrl.MinDate.ToShortDateString().ToString()
			Return (True)
		End If

		If StrComp(name, "MaxDate") = 0 Then
			value = ctrl.MaxDate.ToShortDateString().ToString()
			Return (True)
		End If

		If StrComp(name, "MaxSelectionCount") = 0 Then
			value = ctrl.MaxSelectionCount
			Return (True)
		End If

		If StrComp(name, "ScrollChange") = 0 Then
			value = ctrl.ScrollChange
			Return (True)
		End If

		If StrComp(name, "ShowToday") = 0 Then
			value = PD_WinTypeMgr.getBoolName(ctrl.ShowToday)
			Return (True)
		End If

		If StrComp(name, "ShowTodayCircle") = 0 Then
			value = PD_WinTypeMgr.getBoolName(ctrl.ShowTodayCircle)
			Return (True)
		End If

		If StrComp(name, "ShowWeekNumbers") = 0 Then
			value = PD_WinTypeMgr.getBoolName(ctrl.ShowWeekNumbers)
			Return (True)
		End If

		If StrComp(name, "SelectionStart") = 0 Then
			value = ctrl.SelectionStart.ToShortDateString().ToString()
			Return (True)
		End If

		If StrComp(name, "SelectionEnd") = 0 Then
			value = ctrl.SelectionEnd.ToShortDateString().ToString()
			Return (True)
		End If

		value = ""
		Return (False)
	End Function

	''' <summary>
	''' Applies one property given as text and returns True on success. Names handled by the base
	''' class return its True at once. Simple properties are converted and, where needed, clamped,
	''' then return True.
	''' </summary>
	Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
		If MyBase.setDynamicPropertyValue(name, args, value) Then Return True

		Dim ctrl As MonthCalendar = CType(m_control, MonthCalendar)
		If IsNothing(ctrl) Then Return (False)

		Dim val As Boolean
		' The current limits are saved so they can be put back if anything below throws.
		Dim dtOldMin As DateTime = ctrl.MinDate
		Dim dtOldMax As DateTime = ctrl.MaxDate

		Try
			If StrComp(name, "CalendarDimX") = 0 Then
				Dim itmp As Integer

				itmp = PD_WinTypeMgr.strToInt(value)

				' A value below 1, such as "0" or "-2", becomes 1.
				If itmp < 1 Then itmp = 1

				ctrl.CalendarDimensions = New System.Drawing.Size(itmp, ctrl.CalendarDimensions.Height)

				Return (True)
			End If

			If StrComp(name, "CalendarDimY") = 0 Then
				Dim itmp As Integer

				itmp = PD_WinTypeMgr.strToInt(value)

				If itmp < 1 Then itmp = 1

				ctrl.CalendarDimensions = New System.Drawing.Size(ctrl.CalendarDimensions.Width, itmp)

				Return (True)
			End If

			If StrComp(name, "TitleForeColor") = 0 Then
				ctrl.TitleForeColor = PD_WinTypeMgr.getColorFromName(value)
				Return (True)
			End If

			If StrComp(name, "TitleBackColor") = 0 Then
				ctrl.TitleBackColor = PD_WinTypeMgr.getColorFromName(value)
				Return (True)
			End If

			If StrComp(name, "TrailingForeColor") = 0 Then
				ctrl.TrailingForeColor = PD_WinTypeMgr.getColorFromName(value)
				Return (True)
			End If

			If StrComp(name, "FirstDayOfWeek") = 0 Then
				ctrl.FirstDayOfWeek = PD_WinTypeMgr.getDayOfWeekFromName(value)
				Return (True)
			End If

			If StrComp(name, "MaxSelectionCount") = 0 Then
				Dim itmp As Integer

				itmp = PD_WinTypeMgr.strToInt(value)

				' Clamped to 1 through 365, as in assignPropertiesToControl.
				If itmp < 1 Then
					itmp = 1
				ElseIf itmp > 365 Then
					itmp = 365
				End If

				ctrl.MaxSelectionCount = itmp

				Return (True)
			End If

			If StrComp(name, "ScrollChange") = 0 Then
				Dim itmp As Integer

				itmp = PD_WinTypeMgr.strToInt(value)

				If itmp < 0 Then
					itmp = 0
				End If

				ctrl.ScrollChange = itmp

				Return (True)
			End If

			If StrComp(name, "ShowToday") = 0 Then
				ctrl.ShowToday = PD_WinTypeMgr.getBoolFromName(value)
				Return (True)
			End If

			If StrComp(name, "ShowTodayCircle") = 0 Then
				ctrl.ShowTodayCircle = PD_WinTypeMgr.getBoolFromName(value)
				Return (True)
			End If

			If StrComp(name, "ShowWeekNumbers") = 0 Then
				ctrl.ShowWeekNumbers = PD_WinTypeMgr.getBoolFromName(value)
				Return (True)
			End If

			' Every name not handled above reaches this date block. All four dates are taken from
			' the control except the one being set, then reordered, clamped and reapplied. val is
			' True only for MinDate, MaxDate, SelectionStart or SelectionEnd, so any other name
			' still reapplies the current dates and returns False.
			val = False
			Dim dtMin, dtMax, dtTmp, dtSelStart, dtSelEnd As DateTime

			If StrComp(name, "MinDate") = 0 Then
				' CDate throws on text that is not a date. That is caught below and the call
				' returns False.
				dtMin = CDate(value)
				val = True
			Else
				dtMin = ctrl.MinDate
			End If
			If StrComp(name, "MaxDate") = 0 Then
				dtMax = CDate(value)
				val = True
			Else
				dtMax = ctrl.MaxDate
			End If
			' Setting MinDate to a day after the current MaxDate swaps them: the old MaxDate
			' becomes the minimum and the given day the maximum.
			If dtMin > dtMax Then
				dtTmp = dtMin
				dtMin = dtMax
				dtMax = dtTmp
			End If
			' Widening MaxDate first lets MinDate move past the old maximum without the calendar
			' refusing it.
			ctrl.MaxDate = CDate(DEF_MAX_DATE)
			ctrl.MinDate = dtMin
			ctrl.MaxDate = dtMax

			If StrComp(name, "SelectionStart") = 0 Then
				dtSelStart = CDate(value)
				val = True
			Else
				dtSelStart = ctrl.SelectionStart
			End If
			If StrComp(name, "SelectionEnd") = 0 Then
				dtSelEnd = CDate(value)
				val = True
			Else
				dtSelEnd = ctrl.SelectionEnd
			End If

			' Clamped as in assignPropertiesToControl: a SelectionStart before MinDate becomes
			' MinDate.
			If dtSelStart < dtMin Then
				dtSelStart = dtMin
			ElseIf dtSelStart > dtMax Then
				dtSelStart = dtMax
			End If

			If dtSelEnd < dtMin Then
				dtSelEnd = dtMin
			ElseIf dtSelEnd > dtMax Then
				dtSelEnd = dtMax
			End If

			If dtSelStart > dtSelEnd Then
				dtTmp = dtSelStart
				dtSelStart = dtSelEnd
				dtSelEnd = dtTmp
			End If
			' The selection is reset to the full range first and then set to the wanted pair, as
			' in assignPropertiesToControl.
			ctrl.SelectionStart = dtMin
			ctrl.SelectionEnd = dtMax
			ctrl.SelectionStart = dtSelStart
			ctrl.SelectionEnd = dtSelEnd
		Catch exp As Exception
			val = False
			Try
				ctrl.MaxDate = CDate(DEF_MAX_DATE)
				ctrl.MinDate = dtOldMin
				ctrl.MaxDate = dtOldMax
			Catch
			End Try
		End Try

		Return (val)
	End Function

End Class
