Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports System.Drawing.Printing
Partial Public Class PD_WinForm
	Inherits System.Windows.Forms.Form
	#Region "Window Class Constants "
	#Region "bmp-to-screen Windows constants"
	''' <summary>
	''' GDI block transfer of a rectangle from hdcSrc to hdcDest; dwRop picks the raster operation.
	''' </summary>
	Private Declare Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, ByVal nXDest As Int32, ByVal nYDest As Int32, ByVal nWidth As Int32, ByVal nHeight As Int32, ByVal hdcSrc As IntPtr, ByVal nXSrc As Int32, ByVal nYSrc As Int32, ByVal dwRop As Int32) As Long
	#End Region
	
	#Region "Selection constants"
	'Temporary code
	Private Const RECT_MARGIN As Integer = 4
	Private Const RECT_POINT_SIZE As Integer = 6
	Private Const COPY_OBJ_OFFSET As Integer = 30
	Private Const ALT_OBJ_MOVE As Integer = 10
	Private Const CTRL_KEY_OBJ_MOVE As Integer = 1
	
	Private Const DRAG_BOX_LINE_WIDTH As Integer = 3
	Private Const DRAG_BOX_POINT_WIDTH As Integer = 1
	Private Const SELECTION_BOX_LINE_WIDTH As Integer = 2
	
	''' <summary>
	''' Windows virtual-key codes for the left mouse button, Shift, Ctrl and Alt; VIRT_CAPITAL is
	''' Caps Lock.
	''' </summary>
	Private Const VIRT_KEY_LMOUSE As Integer = &H1
	Private Const VIRT_KEY_SHIFT As Integer = &H10
	Private Const VIRT_KEY_CTRL As Integer = &H11
	Private Const VIRT_KEY_ALT As Integer = &H12
	Private Const VIRT_CAPITAL As Integer = &H14
	#End Region
	
	#End Region
	
	#Region "Member variables and Subs"
	Dim m_ppgCloseEventHandler As PD_WidgetMgr.PpgCloseEventHandler
	
	Private m_name As String 'The current window name.
	Private m_ppgWidget As System.Windows.Forms.Control 'the current widget being edited
	Private m_widgetMgr As PD_WidgetMgr 'The properties manager of the current widget.
	Private m_widgetMgrLocation As Point
	Private m_widgetMgrSize As Size
	Private m_widgetMrgLocationSaved As Boolean
	Private m_editMode As Boolean ' indicates if we are in edit mode
	Private m_disableEvents As Boolean 'The user is dealing with dialogs.
	'Selection Functions.
	Private m_selWidgets() As System.Windows.Forms.Control 'List of currently selected widgets.
	Private m_numSelWidgets As Integer ' The number of selected widgets in the current selection.
	Private m_scaleOp As SCALE_OP 'The current scale operation
	Private m_translating As Boolean 'Is a translate operation being performed
	Private m_startDrag As Boolean 'If translate has begun then start doing the drag and drop.
	Private m_drawingSelRect As Boolean ' indicates if we are drawing the selection rectangle
	Private m_selPoint1 As Point 'Start Select rectangle
	Private m_selPoint2 As Point 'End Select Rectangle
	Private m_dragPoint As Point ' Translate rectangle start point for translate.
	Private m_curMouseLocation As Point
	Private m_blackColor As Pen ' a pen with one color to highlight control boxes
	Private m_blackPointColor As Pen ' a pen with one color to highlight control boxes
	Private m_whiteColor As Pen ' a pen with one color to highlight control boxes
	'copy/cut/paste
	Private m_copyObjects() As System.Windows.Forms.Control
	Private m_numCopyObjects As Integer
	Private m_cutCopyObjects As Boolean
	'The grid image
	Private m_gridImage As Image
	'widget counters (for naming widgets
	Private m_counters(COUNTER.COUNTER_DIM) As Integer
	''' <summary>
	''' Snapshot of m_counters, taken by copyWidgetCounters and put back by restoreWidgetCounters.
	''' Both arrays have 25 slots, but the helpers only touch indexes 0 to 23.
	''' </summary>
	Private m_savedCounters(COUNTER.COUNTER_DIM) As Integer
	'The drag/drop rule list.
	Private m_numDragDropRules As Integer
	Private m_dragDropRules() As DRAGDROP_RULE
	'The drag/drop interaction.
	Private m_dragDropInProgress As Boolean
	Private m_dragSrcWidget As String
	Private m_dragDestWidget As String
	Private m_dragDestWidgetSel As String
	Private m_dragSrcWidSelIndPath As String
	Private m_dragDestWidSelIndPath As String
	Private m_dragDataType As String
	Private m_dragData As String
	Private m_dragCommand As DragDropEffects
	Private m_dragStartX As Integer
	Private m_dragStartY As Integer
	Private m_dragDropInvokePending As Boolean
	'Offscreen memory image: used for printing.
	Private m_memoryImage As Bitmap
	'Widget Editor: Command-related stuff. 
	Private m_wFormCmd As WFORM_CMD_STRUCT
	Private m_setTransCommand As Boolean
	Private m_setScaleCommand As Boolean
	'Form Events
	Private m_curWindowState As System.Windows.Forms.FormWindowState
	Private m_pendingFormMoveCmd As Boolean
	Private m_pendingFormResizeCmd As Boolean
	Private m_curFormPosX As Integer
	Private m_curFormPosY As Integer
	Private m_curFormSizeX As Integer
	Private m_curFormSizeY As Integer
	'Events
	Private m_eventCallbackList() As WINEVTCALLBACKLIST
	Private m_pressedChar As Char 'Keyboard event
#End Region
	
	#Region "Member Methods "
	'
	' FUNCTION: Construstor subroutine
	'
	' DESCRIPTION:
	'
	' PARAMETERS:
	' inmod -
	'
	' RETURNS:
	' VOID -
	'
	' REVISION HISTORY:
	' DATE    REASON
	' 05/15/98
	'
	Public Sub New()
        '
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Mono measures the default font wider than the AutoScaleBaseSize (5, 13) that the form was designed
        ' with, and would widen the form and its widgets at first show: the base is the font's own size.
        Me.AutoScaleBaseSize = Size.Round(GetAutoScaleSize(Me.Font))
        ' This turns on user painting.
        '
        Me.SetStyle(ControlStyles.UserPaint, True)
        ' This turns on a new paint paradigm
        '
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        'Initialize members and widget datafields.
        m_name = vbNullString
        m_editMode = False
        m_disableEvents = False
        m_widgetMgr = Nothing
        m_widgetMgrLocation = New Point
        m_widgetMgrSize = New Size
        m_widgetMrgLocationSaved = False
        ' The pen widths 3, 1 and 2 are literals equal to DRAG_BOX_LINE_WIDTH,
        ' DRAG_BOX_POINT_WIDTH and SELECTION_BOX_LINE_WIDTH. Changing those constants does not
        ' change these pens.
        m_blackColor = New Pen(Drawing.Color.Black, 3)
        m_blackPointColor = New Pen(Drawing.Color.Black, 1)
        m_whiteColor = New Pen(Drawing.Color.White, 2)
        'init widget counters
        resetWidgetCounters()
        ' The snapshot is taken right after the reset, so a restore before any later copy brings
        ' every counter back to 1.
        copyWidgetCounters()
        'Init translation/scale operations
        m_scaleOp = SCALE_OP.SCL_NONE
        m_translating = False
        m_selWidgets = Nothing
        m_numSelWidgets = 0
        m_ppgWidget = Nothing
        'Init copy/cut/paste
        m_copyObjects = Nothing
        m_numCopyObjects = 0
        m_cutCopyObjects = False
        'init selection rectangle information
        m_drawingSelRect = False
        m_selPoint1 = New Point
        m_selPoint2 = New Point
        m_dragPoint = New Point
        'Init the grid image.
        m_gridImage = GridImageList.Images.Item(0)
        'init event method pointers
        Me.m_ppgCloseEventHandler = New PD_WidgetMgr.PpgCloseEventHandler(AddressOf widgetPpgClose)
        'Set default image for design surface.
        Me.BackgroundImage = m_gridImage
        'init the drag drop rule list.
        m_numDragDropRules = 0
        m_dragDropRules = Nothing
        'init drag directive settings
        m_dragDropInProgress = False
        m_dragSrcWidget = vbNullString
        m_dragDestWidget = vbNullString
        m_dragDestWidgetSel = vbNullString
        m_dragSrcWidSelIndPath = vbNullString
        m_dragDestWidSelIndPath = vbNullString
        m_dragDataType = vbNullString
        m_dragCommand = DragDropEffects.None
        m_dragDropInvokePending = False
        'Init printing
        Me.PrintDocument1.DocumentName = Nothing
        AddHandler PrintDocument1.PrintPage, AddressOf PD_WinPrint.printPageInHundredths
        m_memoryImage = Nothing
        ' No command is pending at start: the command is undefined, there are no descriptors and
        ' the widget count is zero.
        m_wFormCmd.mCmd = WFORM_CMD.CMD_UNDEFINED
        m_wFormCmd.curDescs = Nothing
        m_wFormCmd.newDescs = Nothing
        m_wFormCmd.numWidgets = 0
        '
        m_setTransCommand = False
        m_setScaleCommand = False
        'Form Events
        m_curWindowState = System.Windows.Forms.FormWindowState.Normal
        m_pendingFormMoveCmd = False
        m_pendingFormResizeCmd = False
        'get form location.
        m_curFormPosX = Me.Location.X
        m_curFormPosY = Me.Location.Y
        'get form size.
        m_curFormSizeX = Me.Size.Width
        m_curFormSizeY = Me.Size.Height
        ' Keyboard event
        m_pressedChar = Chr(0)
        'init callback lists.
        initEvtCallbackLists()
        'add form event handlers.
        addFormEventHandlers()
    End Sub
    #End Region
    
	#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer.
    Private components As System.ComponentModel.IContainer
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		m_disableEvents = True
        ' m_widgetMgr is set to Nothing after closing, so a second Dispose call skips this block.
        If Not IsNothing(m_widgetMgr) Then
            ' The close handler is cleared before Close, so widgetPpgClose is not wired to the
            ' manager while it closes.
            m_widgetMgr.setPpgCloseEventHandler(Nothing)
            m_widgetMgr.Close()
            m_widgetMgr = Nothing
        End If
		If disposing Then
			m_blackColor.Dispose()
			m_blackPointColor.Dispose()
			m_whiteColor.Dispose()
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		Dim parentCtl As System.Windows.Forms.Control = Me.Parent
		MyBase.Dispose(disposing)
        If Not IsNothing(parentCtl) Then
            parentCtl.Show()
        End If
	End Sub
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents GridImageList As System.Windows.Forms.ImageList
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PD_WinForm))
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.GridImageList = New System.Windows.Forms.ImageList(Me.components)
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Location = New System.Drawing.Point(17, 17)
        Me.PrintPreviewDialog1.MinimumSize = New System.Drawing.Size(375, 250)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.TransparencyKey = System.Drawing.Color.Empty
        Me.PrintPreviewDialog1.Visible = False
        '
        'GridImageList
        '
        Me.GridImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.GridImageList.ImageSize = New System.Drawing.Size(193, 145)
        Me.GridImageList.ImageStream = CType(resources.GetObject("GridImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.GridImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'PD_WinForm
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Name = "PD_WinForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Window"

    End Sub
	#End Region
	
	#Region "Protected Member Methods "
	
	
	''' <summary>
	''' Every counter from 0 to 23 starts at 1; index 24 is not changed.
	''' </summary>
	Private Sub resetWidgetCounters()
		For i As Integer = 0 To COUNTER.COUNTER_DIM - 1
			m_counters(i) = 1
		Next 
	End Sub
	
	Private Sub copyWidgetCounters()
		Dim i As Integer
		For i = 0 To COUNTER.COUNTER_DIM - 1
			m_savedCounters(i) = m_counters(i)
		Next 
	End Sub
	
	Private Sub restoreWidgetCounters()
		Dim i As Integer
		For i = 0 To COUNTER.COUNTER_DIM - 1
			m_counters(i) = m_savedCounters(i)
		Next 
	End Sub
	
	' MEMBER: getWidgetMgrByName (PROTECTED)
	'
	' PURPOSE: Given a Widget name, returns the Widget manager.
	'
	' INPUT: baseName, any widget name.
	'
	' RETURN: The widget manager.
	'
	Private Function getWidgetMgrByName(ByVal baseName As String) As PD_WidgetMgr
		Dim newMgr As PD_WidgetMgr
		' A name not in the list also leads to Nothing at the end, the same as a Nothing name.
		If IsNothing(baseName) Then Return Nothing
		newMgr = Nothing
		If baseName = "Form" Then
			newMgr = New PD_FormMgr
		ElseIf baseName = "Button" Then 
			newMgr = New PD_ButtonMgr
		ElseIf baseName = "CheckBox" Then 
			newMgr = New PD_CheckBoxMgr
		ElseIf baseName = "ComboBox" Then 
			newMgr = New PD_ComboBoxMgr
		ElseIf baseName = "DataGrid" Then 
			newMgr = New PD_DataGridMgr
		ElseIf baseName = "GroupBox" Then 
			newMgr = New PD_GroupMgr
		ElseIf baseName = "Label" Then 
			newMgr = New PD_LabelMgr
		ElseIf baseName = "ListBox" Then 
			newMgr = New PD_ListBoxMgr
		ElseIf baseName = "ListView" Then 
			newMgr = New PD_ListViewMgr
		ElseIf baseName = "MonthCalendar" Then 
			newMgr = New PD_MonthCalendarMgr
		ElseIf baseName = "NumericUpDown" Then 
			newMgr = New PD_NumericUpDownMgr
		ElseIf baseName = "Panel" Then 
			newMgr = New PD_PanelMgr
		ElseIf baseName = "PictureBox" Then 
			newMgr = New PD_PictureBoxMgr
		ElseIf baseName = "ProgressBar" Then 
			newMgr = New PD_ProgressBarMgr
		ElseIf baseName = "RadioButton" Then 
			newMgr = New PD_RadioButtonMgr
		ElseIf baseName = "RichTextBox" Then 
			newMgr = New PD_RichTextBoxMgr
		ElseIf baseName = "Splitter" Then 
			newMgr = New PD_SplitterMgr
		ElseIf baseName = "StatusBar" Then 
			newMgr = New PD_StatusBarMgr
		ElseIf baseName = "TabControl" Then 
			newMgr = New PD_TabControlMgr
		ElseIf baseName = "TabPage" Then 
			newMgr = New PD_TabPageMgr
		ElseIf baseName = "TextBox" Then 
			newMgr = New PD_TextBoxMgr
		ElseIf baseName = "ToolBar" Then 
			newMgr = New PD_ToolBarMgr
		ElseIf baseName = "TrackBar" Then 
			newMgr = New PD_TrackBarMgr
		ElseIf baseName = "TreeView" Then 
			newMgr = New PD_TreeViewMgr
        ElseIf baseName = "AxWebBrowser" Then
            newMgr = New PD_AxWebBrowserMgr
		End If
		If IsNothing(newMgr) Then Return Nothing
		' The manager gets this form's Owner, so it is kept above that owner and is minimized or
		' closed along with it.
		If Not IsNothing(Me.Owner) Then newMgr.Owner = Me.Owner
		
		' A new manager is built on every call; nothing is cached.
		Return newMgr 'return copy of widget manager.
	End Function
	
	' MEMBER: getWidgetMgr (PROTECTED)
	'
	' PURPOSE: Given a Control object, returns the Widget manager.
	'
	' INPUT: w, a Control widget.
	'
	' RETURN: The widget manager.
	'
	Private Function getWidgetMgr(ByVal w As System.Windows.Forms.Control) As PD_WidgetMgr
		
		Dim widgetType As String
		' look for empty parameters...
		If IsNothing(w) Then Return Nothing
		' The type name string decides which manager is built; an unrecognized name gives Nothing.
		widgetType = PD_WidgetTools.getWidgetTypeName(w)
		Return getWidgetMgrByName(widgetType)
	End Function
	
	' MEMBER: copyWidget (PROTECTED)
	'
	' PURPOSE: Given a Control object, returns a copy of the source control. (Creates and initializes copy object)
	'
	' INPUT: w, a Control widget.
	'
	' RETURN: The copied widget.
	'
	Private Function copyWidget(ByVal w As System.Windows.Forms.Control) As System.Windows.Forms.Control
		Dim i As Integer
		
		Dim widgetType As String
		Dim newWidget As System.Windows.Forms.Control
		Dim childNewWidget As System.Windows.Forms.Control
		
		Dim numProperties As Integer
		Dim propertyList() As PD_WidgetMgr.WidgetProperty
		' look for empty parameters...
		If IsNothing(w) Then Return Nothing
		widgetType = PD_WidgetTools.getWidgetTypeName(w)
		
		' Form has no branch here, so a form or any unlisted type returns Nothing and is not
		' copied.
		If widgetType = "Button" Then
			newWidget = New System.Windows.Forms.Button
		ElseIf widgetType = "CheckBox" Then 
			newWidget = New System.Windows.Forms.CheckBox
            AddHandler CType(newWidget, CheckBox).CheckedChanged, AddressOf widgetCheckedChanged
		ElseIf widgetType = "ComboBox" Then 
			newWidget = New System.Windows.Forms.ComboBox
            AddHandler CType(newWidget, ComboBox).SelectedIndexChanged, AddressOf widgetSelectedIndexChanged
		ElseIf widgetType = "DataGrid" Then 
			newWidget = New System.Windows.Forms.DataGrid
		ElseIf widgetType = "GroupBox" Then 
			newWidget = New System.Windows.Forms.GroupBox
		ElseIf widgetType = "Label" Then 
			newWidget = New System.Windows.Forms.Label
		ElseIf widgetType = "ListBox" Then 
			newWidget = New System.Windows.Forms.ListBox
            AddHandler CType(newWidget, ListBox).SelectedIndexChanged, AddressOf widgetSelectedIndexChanged
		ElseIf widgetType = "ListView" Then 
			newWidget = New System.Windows.Forms.ListView
            AddHandler CType(newWidget, ListView).ItemCheck, AddressOf listViewItemCheckedChanged
            AddHandler CType(newWidget, ListView).SelectedIndexChanged, AddressOf widgetSelectedIndexChanged
		ElseIf widgetType = "MonthCalendar" Then 
			newWidget = New System.Windows.Forms.MonthCalendar
            AddHandler CType(newWidget, MonthCalendar).DateSelected, AddressOf monthCalendarDateSelected
		ElseIf widgetType = "NumericUpDown" Then 
			newWidget = New System.Windows.Forms.NumericUpDown
		ElseIf widgetType = "Panel" Then 
			newWidget = New System.Windows.Forms.Panel
		ElseIf widgetType = "PictureBox" Then 
			newWidget = New System.Windows.Forms.PictureBox
		ElseIf widgetType = "ProgressBar" Then 
			newWidget = New System.Windows.Forms.ProgressBar
		ElseIf widgetType = "RadioButton" Then 
			newWidget = New System.Windows.Forms.RadioButton
            AddHandler CType(newWidget, RadioButton).CheckedChanged, AddressOf widgetCheckedChanged
		ElseIf widgetType = "RichTextBox" Then 
			newWidget = New System.Windows.Forms.RichTextBox
		ElseIf widgetType = "Splitter" Then 
			newWidget = New System.Windows.Forms.Splitter
		ElseIf widgetType = "StatusBar" Then 
			newWidget = New System.Windows.Forms.StatusBar
		ElseIf widgetType = "TabControl" Then 
			newWidget = New System.Windows.Forms.TabControl
		ElseIf widgetType = "TabPage" Then 
			newWidget = New System.Windows.Forms.TabPage
		ElseIf widgetType = "TextBox" Then 
			newWidget = New System.Windows.Forms.TextBox
		ElseIf widgetType = "ToolBar" Then 
			newWidget = New System.Windows.Forms.ToolBar
            AddHandler CType(newWidget, ToolBar).ButtonClick, AddressOf toolBarButtonClicked
            AddHandler CType(newWidget, ToolBar).ButtonDropDown, AddressOf toolBarButtonDropDownClicked
		ElseIf widgetType = "TrackBar" Then 
			newWidget = New System.Windows.Forms.TrackBar
		ElseIf widgetType = "TreeView" Then 
			newWidget = New System.Windows.Forms.TreeView
            AddHandler CType(newWidget, TreeView).AfterSelect, AddressOf treeViewSelectionChanged
		ElseIf widgetType = "AxWebBrowser" Then 
			newWidget = New AxSHDocVw.AxWebBrowser

		
		Else 'invalid type
			Return Nothing
		End If
		' The copy takes its properties from a property list built from the source, before any
		' children are added.
		getWidgetPropertyList(w, propertyList, numProperties)
		setWidgetPropertyList(newWidget, propertyList)
		' Tag is assigned, not cloned, so when it holds a reference type the copy and the source
		' share one object.
		newWidget.Tag = w.Tag
        Dim numChildren As Integer
		numChildren = w.Controls.Count
		' Children are copied depth-first in index order and appended, so the copy's child order
		' matches the source.
		For i = 0 To numChildren - 1
            childNewWidget = copyWidget(w.Controls.Item(i))
			newWidget.Controls.Add(childNewWidget)
		Next 
		addWidgetEventHandlers(newWidget)
		Return newWidget
	End Function
	
	'
	' MEMBER: collectWidgetDescForCmd
	'
	' PURPOSE: collects the widget descs for a command (used in undo).
	'
	' INPUT: command, the command to collect
	' INPUT/OUTPUT: widgetDescs, list of descs to collect.
	' INPUT:  widgetList, list of widget objects to collect
	' INPUT numWidgets, list size.
	'

    Private Sub collectWidgetDescForCmd(ByVal command As WFORM_CMD, ByRef widgetDescs() As WIDGET_DESC, ByRef widgetList() As System.Windows.Forms.Control, ByVal numWidgets As Integer)
		
		Dim i As Integer
		Dim parentWidget As System.Windows.Forms.Control
        Dim widgSz As System.Drawing.Size
        Dim widgLoc As System.Drawing.Point
		' Reset widgetDesc list.
		widgetDescs = Nothing
		' Early return check.
		If Not (m_editMode) Then Exit Sub
		' Reset widget description for command.
		ReDim Preserve widgetDescs(numWidgets)
		' widget list should not be empty.
		If IsNothing(widgetDescs) Then Exit Sub
		' Init descriptor list.
		For i = 0 To (numWidgets - 1)
			' widgetList must hold at least numWidgets entries from index 0. Every command records
			' the widget name; edit and add commands record nothing else.
			widgetDescs(i).widgetName = widgetList(i).Name
			Select Case command
				' For a translate, x and y hold the widget's location.
				Case WFORM_CMD.CMD_TRANS_WIDGETS
                    widgLoc = widgetList(i).Location
                    widgetDescs(i).x = widgLoc.X
                    widgetDescs(i).y = widgLoc.Y
				' For a scale, x and y hold the width and height, not a position.
				Case WFORM_CMD.CMD_SCALE_WIDGETS
                    widgSz = widgetList(i).Size
                    widgetDescs(i).x = widgSz.Width
                    widgetDescs(i).y = widgSz.Height
				Case WFORM_CMD.CMD_EDIT_WIDGET_PROPS
				Case WFORM_CMD.CMD_DEL_WIDGETS
                    ' Delete, cut-paste and paste store the type, parent name and full property
                    ' list so the widget can be rebuilt later. A widget without a parent would
                    ' throw a NullReferenceException here.
                    parentWidget = widgetList(i).Parent
                    widgetDescs(i).widgetType = widgetList(i).GetType.Name.ToString
                    widgetDescs(i).parentWidgetName = parentWidget.Name
                    getWidgetPropertyList(widgetList(i), widgetDescs(i).propertyList, widgetDescs(i).numProperties)
				Case WFORM_CMD.CMD_ADD_WIDGETS
				Case WFORM_CMD.CMD_CUT_PASTE_WIDGETS
                    parentWidget = widgetList(i).Parent
                    widgetDescs(i).widgetType = widgetList(i).GetType.Name.ToString
                    widgetDescs(i).parentWidgetName = parentWidget.Name
                    getWidgetPropertyList(widgetList(i), widgetDescs(i).propertyList, widgetDescs(i).numProperties)
				Case WFORM_CMD.CMD_PASTE_WIDGETS
                    parentWidget = widgetList(i).Parent
                    widgetDescs(i).widgetType = widgetList(i).GetType.Name.ToString
                    widgetDescs(i).parentWidgetName = parentWidget.Name
                    getWidgetPropertyList(widgetList(i), widgetDescs(i).propertyList, widgetDescs(i).numProperties)
				Case Else
			End Select
		Next 
	End Sub
	#End Region
	
End Class
