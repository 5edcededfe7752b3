' Keeps a property page for a TabControl on a designed form, and keeps a list of named text
' properties in step with the live control. setControl and saveControlUI copy Alignment,
' Appearance, HotTrack, ImageList, Multiline and SizeMode from the control into that list, storing
' only values that differ from the defaults getDefPropValue reports. assignPropertiesToControl
' copies the list back and falls back to those defaults for absent entries.
' getDynamicPropertyValue and setDynamicPropertyValue read and write the same six properties by
' name, after the base class has had the first chance to answer. A nested TabControl subclass is
' handed to the shared property grid as the object to edit: its visible setters change the real
' control and record each change as a command on the form, rendering values through this manager's
' dynamic getter.
Option Strict Off
Option Explicit On

''' <summary>
''' Each property override below asks its base method first and only then handles the six
''' tab-specific names, so properties common to all widgets are never decided here.
''' </summary>
Public Class PD_TabControlMgr

	Public Sub New()
		' The designer call must come before the grid is touched, because the lines after it
		' configure and attach the grid.
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
        CType(m_propertyGrid, Control).Text = "TabControl Property Page"
        ' Adding the grid to Controls makes this window its parent, so the grid is laid out and
        ' shown inside the window; the cast above sends the title to the Control.Text member.
        Me.Controls.Add(m_propertyGrid)
	End Sub

    'Make sure the property grid is shut down when this window closes
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' gridClosing runs first, so the close handler below is only invoked after the grid's own
        ' closing call has returned.
        Call m_propertyGrid.gridClosing()

        'Raise the form closing event to be caught by the associated form manager class
        If Not IsNothing(m_ppgCloseEventHandler) Then
            ' The handler is optional; when none has been registered the window closes without
            ' notifying anyone else.
            m_ppgCloseEventHandler.Invoke()
        End If
    End Sub

    '************************************************************************************************
    'TabControl form manager
    '************************************************************************************************

#Region " TabControl form manager "

    ''' <summary>
    ''' Default names for the three enumeration properties. They are compared with the strings
    ''' PD_WinTypeMgr produces from the control's current values, and they are also fed into the
    ''' FromName converters when an entry is absent, so each one must be a name those converters
    ''' accept.
    ''' </summary>
    Private Const DEF_TABCONTROL_ALIGNMENT As String = "Top"
    Private Const DEF_TABCONTROL_APPEARANCE As String = "Normal"
    Private Const DEF_TABCONTROL_SIZEMODE As String = "Normal"

    '**************************************************************************************************
    'Name: getDefPropValue()
    'Parameters:    string (name of property to return)
    'Returns:       string (default value for the specified property)
    '**************************************************************************************************
    Public Overrides Function getDefPropValue(ByVal name As String) As String
        ' Any non-Nothing answer from the base class wins, including an empty string; the
        ' tab-specific defaults below apply only when the base returns Nothing.
        Dim val As String = MyBase.getDefPropValue(name)
        If Not IsNothing(val) Then Return val

        'NOTE: items below are only defined when they differ from their
        '   TabControl class defined default value

REM 		'NOTE: Items that need additional conversion later in this class
        '   (e.g. IntegralHeight, ItemWidth) need to be converted below
        '   to a later meaningful value that can be converted back to
        '   the appropriate source later (e.g. convert IntegralHeight
        '   to use "FALSE" so that it can be converted back later to
        '   a boolean

        'NOTE: Color values must be returned in their RGB string values
        '   since ActiveX wins & widgets don't appreciate Long .NET
        '   color equivalents

        If name = "Alignment" Then
            ' Alignment, Appearance and SizeMode return the named constants, so this answer and
            ' the removal checks in setControl and saveControlUI use the same text for each
            ' default.
            Return DEF_TABCONTROL_ALIGNMENT
        ElseIf name = "Appearance" Then
            Return DEF_TABCONTROL_APPEARANCE
        ElseIf name = "HotTrack" Then
            ' Booleans are given as text. HotTrack and Multiline both default to "FALSE", which
            ' fits the rule elsewhere in this class that their entries are stored only when the
            ' value is true.
            Return "FALSE"
        ElseIf name = "ImageList" Then
            ' An empty string stands for no image list, which matches assignPropertiesToControl
            ' setting ImageList to Nothing when the entry is absent.
            Return ""
        ElseIf name = "Multiline" Then
            Return "FALSE"
        ElseIf name = "SizeMode" Then
            ' A name outside these six, when the base also returned Nothing, falls through to an
            ' empty string rather than Nothing; for example, an unknown name yields "".
            Return DEF_TABCONTROL_SIZEMODE
        End If

        'Default response
        Return ""
    End Function

    '**************************************************************************************************
    'Name: setControl()
    'Parameters:    .NET control (.NET UI component handle - PASS IN BY VALUE),
    '               boolean (flag to indicate if function should assign UI
    '                   values BACK to .NET control - to refresh stock images
    '                   within container containers (FRAME, TABSTRIP))
    'Returns:       nothing
    '**************************************************************************************************
    Public Overrides Sub setControl(ByVal ctrl As System.Windows.Forms.Control, ByVal assignToUI As Boolean)
        ' A non-Nothing control must have the short runtime type name "TabControl", so a subclass
        ' with another class name is turned away. Nothing is let through and causes the
        ' tab-specific entries to be cleared further down.
        If Not IsNothing(ctrl) Then
            If ((ctrl.GetType).Name.ToString <> "TabControl") Then
                ' On a mismatch the user sees a message and the method returns before the base
                ' setControl runs, so the grid keeps whatever widget it had before.
                MessageBox.Show("Internal Error: Control not a TabControl", "Internal Error")
                Exit Sub
            End If
        End If

        'Call the base widget's set control method
        MyBase.setControl(ctrl, assignToUI)

        'Set up the property page's set of properties for this control
        Dim widget As TabControl = ctrl
        ' The implicit Control-to-TabControl conversion just above is allowed by Option Strict
        ' Off. widget is Nothing exactly when ctrl was Nothing, because any other type has already
        ' been rejected. The grid is given a new PD_PropEditWrapper around this control and this
        ' manager, so edits made in the grid go through the wrapper's setters.
        If Not IsNothing(widget) Then
            'NOTE: Since different widgets may share the same property
            '   grid, it is important to call the property grid's "setWidget()"
            '   method within the form manager's "setControl()" method in order
            '   to ensure that the property grid has a valid widget handle

            'Set the property grid's active widget
            Call m_propertyGrid.setWidget(m_form, widget, _
                                New PD_PropEditWrapper(m_form, Me, widget), Me)
        End If

        ' With no control, every tab-specific entry is dropped, and the list keeps only what the
        ' base setControl left in it.
        If IsNothing(widget) Then
            'Remove the widget-specific properties
            Call removeProperty("Alignment")
            Call removeProperty("Appearance")
            Call removeProperty("HotTrack")
            Call removeProperty("ImageList")
            Call removeProperty("Multiline")
            Call removeProperty("SizeMode")
        Else
            'Alignment property
            If (PD_WinTypeMgr.getTabControlAlignmentName(widget.Alignment) = DEF_TABCONTROL_ALIGNMENT) Then
                ' Only non-default values are kept. An alignment whose name equals "Top" is
                ' removed and any other name is stored as text, so an absent entry always means
                ' the default when assignPropertiesToControl reads the list back.
                Call removeProperty("Alignment")
            Else
                Call setProperty("Alignment", PD_WinTypeMgr.getTabControlAlignmentName(widget.Alignment))
            End If

            'Appearance property
            If (PD_WinTypeMgr.getTabControlAppearanceName(widget.Appearance) = DEF_TABCONTROL_APPEARANCE) Then
                ' Appearance and SizeMode below follow the same rule as Alignment, each compared
                ' against its own constant.
                Call removeProperty("Appearance")
            Else
                Call setProperty("Appearance", PD_WinTypeMgr.getTabControlAppearanceName(widget.Appearance))
            End If

            'HotTrack property
            If (widget.HotTrack = False) Then
                ' False is the default and is dropped; true is stored as the text getBoolName
                ' gives for it.
                Call removeProperty("HotTrack")
            Else
                Call setProperty("HotTrack", PD_WinTypeMgr.getBoolName(widget.HotTrack))
            End If

            'ImageList property
            Dim idx As Integer
            Dim lstNames() As String
            Dim lstImages() As System.Windows.Forms.ImageList
            Dim lstCount As Integer
            ' getImageLists fills parallel arrays of the form's image lists and their names, plus
            ' a count. The count, not the array length, bounds the valid entries, which is why
            ' each lookup below also rejects an index at or past lstCount.
            Call getImageLists(m_form, lstImages, lstNames, lstCount)
            ' A control with no image list gets no entry; idx is set only inside this block and is
            ' not read after it.
            If IsNothing(widget.ImageList) Then
                idx = -1
                Call removeProperty("ImageList")
            Else
                ' Array.IndexOf searches the whole array, so a match beyond lstCount is treated as
                ' no match. For example, with lstCount 2 a match at index 3 sets idx to -1 and
                ' removes the entry.
                idx = Array.IndexOf(lstImages, widget.ImageList)
                If (idx < 0) Or (idx >= lstCount) Then
                    idx = -1
                    Call removeProperty("ImageList")
                Else
                    ' The entry holds the image list's name, not the object, so
                    ' assignPropertiesToControl can find the list again by name among the form's
                    ' current lists.
                    Call setProperty("ImageList", lstNames(idx))
                End If
            End If

            'Multiline property
            If (widget.Multiline = False) Then
                Call removeProperty("Multiline")
            Else
                ' Multiline is stored as the literal "TRUE", so getBoolFromName must accept that
                ' spelling when the list is applied back to the control.
                Call setProperty("Multiline", "TRUE")
            End If

            'SizeMode property
            If (PD_WinTypeMgr.getTabControlSizeModeName(widget.SizeMode) = DEF_TABCONTROL_SIZEMODE) Then
                Call removeProperty("SizeMode")
            Else
                Call setProperty("SizeMode", PD_WinTypeMgr.getTabControlSizeModeName(widget.SizeMode))
            End If
        End If

        'If the UI is not to be updated, exit immediately
        If Not assignToUI = True Then Exit Sub

        'Make sure the control is enabled and visible
        If (Not m_control Is Nothing) Then
            ' This point is reached only when assignToUI is True. The list has been rebuilt on
            ' either path, but only this one forces the control enabled and visible and repaints
            ' the window.
            m_control.Enabled = True
            m_control.Visible = True
        End If

        ' This repaints the property page window, not the edited control.
        Me.Refresh()
    End Sub

    '**************************************************************************************************
    'Name: assignPropertiesToControl()
    'Parameters:    nothing
    'Returns:       nothing
    'Purpose:       to take the currently assigned properties and turn them into
    '               control settings
    '**************************************************************************************************
    Public Overrides Sub assignPropertiesToControl()
        'Call the base widget's assign properties method
        MyBase.assignPropertiesToControl()

        ' m_control is read as a TabControl through the same implicit conversion. With no control
        ' there is nothing to apply, but the base method has already run by then.
        Dim widget As TabControl = m_control
        If IsNothing(widget) Then Exit Sub

        ' idx indexes the property list; lstIdx indexes the image-list arrays.
        Dim idx As Integer, lstIdx As Integer

        'Alignment property
        idx = findPropertyIndex("Alignment")
        If (idx >= 0) Then
            ' A present entry is converted back from its stored name and an absent one gets the
            ' default. Each of the six properties is therefore assigned on every call, which
            ' overwrites whatever the control held.
            widget.Alignment = PD_WinTypeMgr.getTabControlAlignmentFromName(m_propList(idx).value)
        Else
            widget.Alignment = PD_WinTypeMgr.getTabControlAlignmentFromName(DEF_TABCONTROL_ALIGNMENT)
        End If

        'Appearance property
        idx = findPropertyIndex("Appearance")
        If (idx >= 0) Then
            widget.Appearance = PD_WinTypeMgr.getTabControlAppearanceFromName(m_propList(idx).value)
        Else
            widget.Appearance = PD_WinTypeMgr.getTabControlAppearanceFromName(DEF_TABCONTROL_APPEARANCE)
        End If

        'HotTrack property
        idx = findPropertyIndex("HotTrack")
        If (idx >= 0) Then
            ' The entry's text goes through getBoolFromName; with no entry the control gets False,
            ' which matches the "FALSE" default.
            widget.HotTrack = PD_WinTypeMgr.getBoolFromName(m_propList(idx).value)
        Else
            widget.HotTrack = False
        End If

        'ImageList property
        Dim lstNames() As String
        Dim lstImages() As System.Windows.Forms.ImageList
        Dim lstCount As Integer
        ' The image lists are read again on each call, so a name stored earlier is resolved
        ' against the form's current lists.
        Call getImageLists(m_form, lstImages, lstNames, lstCount)
        idx = findPropertyIndex("ImageList")
        If (idx >= 0) Then
            ' The name is looked up only among the first lstCount names. A name that is no longer
            ' among them leaves the control with no image list instead of raising an error.
            lstIdx = PD_WinFormTools.findStrArrIndex(lstNames, lstCount, m_propList(idx).value)
            If (lstIdx < 0) Then
                widget.ImageList = Nothing
            Else
                widget.ImageList = lstImages(lstIdx)
            End If
        Else
            ' No entry means no image list, the default that getDefPropValue reports as "".
            widget.ImageList = Nothing
        End If

        'Multiline property
        idx = findPropertyIndex("Multiline")
        If (idx >= 0) Then
            widget.Multiline = PD_WinTypeMgr.getBoolFromName(m_propList(idx).value)
        Else
            widget.Multiline = False
        End If

        'SizeMode property
        idx = findPropertyIndex("SizeMode")
        If (idx >= 0) Then
            widget.SizeMode = PD_WinTypeMgr.getTabControlSizeModeFromName(m_propList(idx).value)
        Else
            widget.SizeMode = PD_WinTypeMgr.getTabControlSizeModeFromName(DEF_TABCONTROL_SIZEMODE)
        End If

        'Update the UI
        widget.Refresh()
    End Sub

    '**************************************************************************************************
    'Name: saveControlUI()
    'Parameters:    nothing
    'Returns:       <boolean> - TRUE if successful, FALSE otherwise
    'Purpose:       to save the control UI values into the associated widget
    '**************************************************************************************************
    Public Overrides Function saveControlUI() As Boolean
        ' Both a failed base save and a missing control return False before any tab-specific entry
        ' is touched; the base result is checked first.
        If (MyBase.saveControlUI() = False) Then Return False

        If IsNothing(m_control) Then Return False

        ' From here on, the control's current state is written into the list with the same
        ' keep-only-non-default rule as setControl, so that rule has to stay in line with
        ' getDefPropValue and assignPropertiesToControl.
        Dim widget As TabControl = m_control

        'Alignment property
        If (PD_WinTypeMgr.getTabControlAlignmentName(widget.Alignment) = DEF_TABCONTROL_ALIGNMENT) Then
            Call removeProperty("Alignment")
        Else
            Call setProperty("Alignment", PD_WinTypeMgr.getTabControlAlignmentName(widget.Alignment))
        End If

        'Appearance property
        If (PD_WinTypeMgr.getTabControlAppearanceName(widget.Appearance) = DEF_TABCONTROL_APPEARANCE) Then
            Call removeProperty("Appearance")
        Else
            Call setProperty("Appearance", PD_WinTypeMgr.getTabControlAppearanceName(widget.Appearance))
        End If

        'HotTrack property
        If (widget.HotTrack = False) Then
            Call removeProperty("HotTrack")
        Else
            ' HotTrack is stored as the literal "TRUE" here, and getBoolFromName reads it back in
            ' assignPropertiesToControl.
            Call setProperty("HotTrack", "TRUE")
        End If

        'ImageList property
        Dim lstNames() As String
        Dim lstImages() As System.Windows.Forms.ImageList
        Dim lstCount As Integer
        Dim idx As Integer
        If IsNothing(widget.ImageList) Then
            Call removeProperty("ImageList")
        Else
            ' With no form there are no image lists to name, so idx is forced to -1 and lstCount
            ' stays 0, and the entry is removed below.
            If IsNothing(m_form) Then
                idx = -1
            Else
                Call getImageLists(m_form, lstImages, lstNames, lstCount)
                idx = Array.IndexOf(lstImages, widget.ImageList)
            End If
            ' This is the same bound as in setControl: a match at or past lstCount is not used.
            If (idx < 0) Or (idx >= lstCount) Then
                Call removeProperty("ImageList")
            Else
                Call setProperty("ImageList", lstNames(idx))
            End If
        End If

        'Multiline property
        If (widget.Multiline = False) Then
            Call removeProperty("Multiline")
        Else
            Call setProperty("Multiline", "TRUE")
        End If

        'SizeMode property
        If (PD_WinTypeMgr.getTabControlSizeModeName(widget.SizeMode) = DEF_TABCONTROL_SIZEMODE) Then
            Call removeProperty("SizeMode")
        Else
            Call setProperty("SizeMode", PD_WinTypeMgr.getTabControlSizeModeName(widget.SizeMode))
        End If

        'Make sure the control is enabled and visible
        If (Not m_control Is Nothing) Then
            ' Unlike setControl, this enables and shows the control on every successful save, with
            ' no flag to skip it.
            m_control.Enabled = True
            m_control.Visible = True
        End If

        ' True means the list now mirrors the control; the window itself is not repainted here.
        Return True
    End Function

    '**************************************************************************************************
    'Name: getDynamicPropertyValue() (specific to this widget)
    'Parameters:    string (property name to forcibly retrieve),
    '               string (any optional arguments for the property),
    '               string (OUT: the value of the requested property)
    'Returns:       boolean (TRUE if found and returned, FALSE otherwise)
    'Purpose:       to allow the widget to use generic routines to dynamically
    '               evaluate property values for use with open-ended widget
    '               properties
    '**************************************************************************************************
    Public Overrides Function getDynamicPropertyValue(ByVal name As String, _
                        ByVal args As String, ByRef value As String) As Boolean
        'See if the base widget can handle this request
        If (MyBase.getDynamicPropertyValue(name, args, value) = True) Then Return True

        ' This is reached only when the base declines the name. With no control, every
        ' tab-specific request returns False, and value keeps whatever the base call left in it.
        Dim widget As TabControl = m_control
        If IsNothing(widget) Then Return False

        ' These locals are used only by the ImageList branch.
        Dim idx As Integer
        Dim lstNames() As String
        Dim lstImages() As System.Windows.Forms.ImageList
        Dim lstCount As Integer

        'Alignment property
        If (name = "Alignment") Then
            ' Unlike the property list, these answers give the control's live value even when it
            ' equals the default, and each recognised name returns True. The wrapper relies on
            ' this to record the before and after text of an edit.
            value = PD_WinTypeMgr.getTabControlAlignmentName(widget.Alignment)
            Return True

            'Appearance property
        ElseIf (name = "Appearance") Then
            value = PD_WinTypeMgr.getTabControlAppearanceName(widget.Appearance)
            Return True

            'HotTrack property
        ElseIf (name = "HotTrack") Then
            ' Booleans are rendered through getBoolName, which pairs with getBoolFromName in
            ' setDynamicPropertyValue.
            value = PD_WinTypeMgr.getBoolName(widget.HotTrack)
            Return True

            'ImageList property
        ElseIf (name = "ImageList") Then
            ' The answer is an empty string, still with True, when there is no form or when
            ' findImageListIndex gives an index outside 0 to lstCount - 1. Callers therefore see
            ' "" both for no list and for a list that is not on the form.
            If IsNothing(m_form) Then
                idx = -1
            Else
                Call getImageLists(m_form, lstImages, lstNames, lstCount)
                idx = findImageListIndex(lstImages, lstCount, widget.ImageList)
            End If
            If (idx < 0) Or (idx >= lstCount) Then
                value = ""
            Else
                ' The name comes from the same position in the parallel names array.
                value = lstNames(idx)
            End If
            Return True

            'Multiline property
        ElseIf (name = "Multiline") Then
            value = PD_WinTypeMgr.getBoolName(widget.Multiline)
            Return True

            'SizeMode property
        ElseIf (name = "SizeMode") Then
            value = PD_WinTypeMgr.getTabControlSizeModeName(widget.SizeMode)
            Return True

        End If

        'Safety return
        value = ""
        ' Names outside the six reset value to "" and return False, which tells the caller that
        ' nothing was handled.
        Return False
    End Function

    '**************************************************************************************************
    'Name: setDynamicPropertyValue() (specific to this widget)
    'Parameters:    string (property name to forcibly modify)
    '               string (any optional arguments for the property)
    '               string (the new property value)
    'Returns:       boolean (TRUE if found and modified, FALSE otherwise)
    'Purpose:       to allow the widget to use generic routines to dynamically
    '               modify property values for use with open-ended widget
    '               properties
    '**************************************************************************************************
    Public Overrides Function setDynamicPropertyValue(ByVal name As String, _
                    ByVal args As String, ByVal value As String) As Boolean
        'See if the base widget can handle this request
        If (MyBase.setDynamicPropertyValue(name, args, value) = True) Then Return True

        ' The base handler again goes first. The changes below go straight to the control and
        ' leave the property list alone until saveControlUI or setControl copies the control back
        ' into it.
        Dim widget As TabControl = m_control
        If IsNothing(widget) Then Return False

        ' Any exception raised while converting the text or assigning the control is caught, and
        ' the method then reaches the False return at the end instead of throwing.
        Try
            Dim idx As Integer

            'Alignment property
            If (name = "Alignment") Then
                widget.Alignment = PD_WinTypeMgr.getTabControlAlignmentFromName(value)
                Return True

                'Appearance property
            ElseIf (name = "Appearance") Then
                widget.Appearance = PD_WinTypeMgr.getTabControlAppearanceFromName(value)
                Return True

                'HotTrack property
            ElseIf (name = "HotTrack") Then
                ' The text is read with getBoolFromName, the counterpart of the getBoolName text
                ' that getDynamicPropertyValue returns.
                widget.HotTrack = PD_WinTypeMgr.getBoolFromName(value)
                Return True

                'ImageList property
            ElseIf (name = "ImageList") Then
                Dim lstNames() As String
                Dim lstImages() As System.Windows.Forms.ImageList
                Dim lstCount As Integer
                If IsNothing(m_form) Then
                    idx = -1
                Else
                    Call getImageLists(m_form, lstImages, lstNames, lstCount)
                    ' The text is matched against the form's image list names. An empty or unknown
                    ' name clears the control's image list and still returns True, so the "" that
                    ' getDynamicPropertyValue reports for no list restores no list.
                    idx = PD_WinFormTools.findStrArrIndex(lstNames, lstCount, value)
                End If
                If (idx < 0) Or (idx >= lstCount) Then
                    widget.ImageList = Nothing
                Else
                    widget.ImageList = lstImages(idx)
                End If
                Return True

                'Multiline property
            ElseIf (name = "Multiline") Then
                widget.Multiline = PD_WinTypeMgr.getBoolFromName(value)
                Return True

                'SizeMode property
            ElseIf (name = "SizeMode") Then
                widget.SizeMode = PD_WinTypeMgr.getTabControlSizeModeFromName(value)
                Return True

            End If
        Catch ex As Exception

        End Try

        'Safety return
        Return False
    End Function

#End Region

    ''' <summary>
    ''' A TabControl subclass used only as the object the property grid edits. It holds the real
    ''' control, the form and the manager. Its Browsable(True) properties read from the real control
    ''' and, on an actual change, apply it and add a command to the form with the old and new
    ''' values. Most Browsable(False) properties are hidden from the grid and simply forward to the
    ''' real control.
    ''' </summary>
    Private Class PD_PropEditWrapper
        Inherits TabControl

        ''' <summary>
        ''' The control actually being designed; the forwarding properties read and write it, so it
        ''' has to be set before any of them run.
        ''' </summary>
        Private m_widget As TabControl = Nothing
        ''' <summary>
        ''' The form that receives the recorded edit commands and is repainted after each one; it is
        ''' also the source of image lists.
        ''' </summary>
        Private m_form As PD_WinForm = Nothing
        ''' <summary>
        ''' The manager whose dynamic getter renders values as text for the recorded commands.
        ''' setControl passes the manager itself, so these calls reach this class's overrides first.
        ''' </summary>
        Private m_widgetMgr As PD_WidgetMgr = Nothing

        Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As TabControl)
            ' The base constructor runs before the checks, so the wrapper exists as a TabControl
            ' even if an early exit leaves all three fields Nothing.
            MyBase.New()

            'If the passed form is nothing, exit immediately
            If IsNothing(form) Then Exit Sub
            ' Any Nothing argument ends construction here, before any field is assigned.
            If IsNothing(widgetMgr) Then Exit Sub
            If IsNothing(widget) Then Exit Sub

            'Assign local widget references
            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget

            'Initialize the inherited class to mirror the source widgets prevalent
            '   characteristics
            Me.ImageList = m_widget.ImageList

            'Reset the simple image list
            Dim lstNames() As String
            Dim lstImages() As System.Windows.Forms.ImageList
            Dim lstCount As Integer
            ' The form's current image list names are placed in PD_StringConverter's shared
            ' m_strItems. ImageListName names that converter as its TypeConverter, and the field
            ' is overwritten each time a wrapper is built, so the most recently built wrapper
            ' decides the names it holds.
            Call getImageLists(m_form, lstImages, lstNames, lstCount)
            PD_StringConverter.m_strItems = lstNames
        End Sub

        'All other property and method requests are passed directly to the original widget
        <System.ComponentModel.BrowsableAttribute(False)> Public Property AccessibleDescription() As String
            Get
                ' Hidden from the grid. Reads and writes go straight to the real control and add
                ' no command to the form; the other Browsable(False) pass-through properties
                ' behave the same way.
                Return m_widget.AccessibleDescription
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Property AccessibleName() As String
            Get
                Return m_widget.AccessibleName
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleName = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Property AccessibleRole() As String
            Get
                ' AccessibleRole is exposed as text; the getter and setter convert between the
                ' enum and String with CType, which Option Strict Off allows.
                Return CType(m_widget.AccessibleRole, String)
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleRole = CType(Value, System.Windows.Forms.AccessibleRole)
            End Set
        End Property

        <AlwaysVisible()> <System.ComponentModel.BrowsableAttribute(True)> Public Property Alignment() As System.Windows.Forms.TabAlignment
            Get
                Return m_widget.Alignment
            End Get
            Set(ByVal Value As System.Windows.Forms.TabAlignment)
                ' Only an actual change is recorded. The old text is read through the manager
                ' before the assignment and the new text after it, so the command stores both as
                ' getDynamicPropertyValue renders them. propNames has two slots, but the count of
                ' 1 limits the command to the first.
                If Not m_widget.Alignment.Equals(Value) Then

                    'Alignment
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "Alignment"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    m_widget.Alignment = Value
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    ' The control's name is passed as both the old and the new name because a
                    ' plain property edit does not rename it; only the Name setter passes two
                    ' different names.
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    ' The whole form repaints so the designer shows the change.
                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Property AllowDrop() As Boolean
            Get
                Return m_widget.AllowDrop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Property Anchor() As System.Windows.Forms.AnchorStyles
            Get
                Return m_widget.Anchor
            End Get
            Set(ByVal Value As System.Windows.Forms.AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property

        <AlwaysVisible()> <System.ComponentModel.BrowsableAttribute(True)> Public Property Appearance() As System.Windows.Forms.TabAppearance
            Get
                Return m_widget.Appearance
            End Get
            Set(ByVal Value As System.Windows.Forms.TabAppearance)
                ' This follows the same pattern as Alignment, under the name Appearance that this
                ' class's getDynamicPropertyValue handles itself.
                If Not m_widget.Appearance.Equals(Value) Then

                    'Appearance
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "Appearance"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    m_widget.Appearance = Value
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> <System.ComponentModel.BrowsableAttribute(True)> Public Property BackColor() As System.Drawing.Color
            Get
                Return m_widget.BackColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                ' BackColor is not among this class's own dynamic names, so its before and after
                ' text comes only from the base getDynamicPropertyValue, reached through the
                ' override.
                If Not m_widget.BackColor.Equals(Value) Then

                    'Back color
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "BackColor"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    m_widget.BackColor = Value
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> <System.ComponentModel.BrowsableAttribute(True)> Public Property BackgroundImage() As System.Drawing.Image
            Get
                Return m_widget.BackgroundImage
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' Images are compared by reference with Is, so assigning an equal but separate
                ' Image object counts as a change.
                If Not m_widget.BackgroundImage Is Value Then

                    'Background image
                    Dim idx As Integer
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "BackgroundImage"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    m_widget.BackgroundImage = Value
                    ' The new value is not read back through the manager. The image is looked up
                    ' in the form's image depository and added there when missing, and its index,
                    ' passed through strToInt and back to text, becomes the recorded value.
                    idx = m_form.getImageHandleFromImageDepository(Value)
                    If (idx < 0) Then idx = m_form.addImageToImageDepository(Value)
                    currVals(0) = _
                        CStr(PD_WinTypeMgr.strToInt(CStr(idx)))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Property CausesValidation() As Boolean
            Get
                Return m_widget.CausesValidation
            End Get
            Set(ByVal Value As Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Property ContextMenu() As System.Windows.Forms.ContextMenu
            Get
                Return m_widget.ContextMenu
            End Get
            Set(ByVal Value As System.Windows.Forms.ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> <AlwaysVisible()> Public Property Cursor() As System.Windows.Forms.Cursor
            Get
                Return m_widget.Cursor
            End Get
            Set(ByVal Value As System.Windows.Forms.Cursor)
                ' Cursor, Font, ForeColor, TabIndex and Text follow BackColor: their names are not
                ' among this class's six, so the base handler supplies the recorded text.
                If Not m_widget.Cursor.Equals(Value) Then

                    'Cursor
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "Cursor"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    m_widget.Cursor = Value
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Overloads Property DataBindings() As System.Windows.Forms.ControlBindingsCollection
            Get
                ' DataBindings can be read, but its setter discards the value, so the real
                ' control's bindings are never replaced through the wrapper.
                Return m_widget.DataBindings
            End Get
            Set(ByVal Value As System.Windows.Forms.ControlBindingsCollection)
            End Set
        End Property

        <AlwaysVisible()> <System.ComponentModel.BrowsableAttribute(True)> Public Property Dock() As System.Windows.Forms.DockStyle
            Get
                Return m_widget.Dock
            End Get
            Set(ByVal Value As System.Windows.Forms.DockStyle)
                ' Docking can move and resize the control, so position and size are captured
                ' before and after along with Dock, and all five go into one command. The arrays
                ' have six slots, and the count of 5 uses indices 0 to 4.
                If Not m_widget.Dock.Equals(Value) Then

                    'Dock
                    Dim propNames(5) As String
                    Dim lastVals(5) As String
                    Dim currVals(5) As String
                    propNames(0) = "Dock"
                    propNames(1) = "PosX"
                    propNames(2) = "PosY"
                    propNames(3) = "SizeX"
                    propNames(4) = "SizeY"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, lastVals(1))
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(2), Nothing, lastVals(2))
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(3), Nothing, lastVals(3))
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(4), Nothing, lastVals(4))
                    ' The assignment sits between the two rounds of reads, so lastVals holds the
                    ' geometry before docking and currVals the geometry Windows Forms gave the
                    ' control afterwards.
                    m_widget.Dock = Value
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, currVals(1))
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(2), Nothing, currVals(2))
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(3), Nothing, currVals(3))
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(4), Nothing, currVals(4))
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 5)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Property DrawMode() As System.Windows.Forms.TabDrawMode
            Get
                Return m_widget.DrawMode
            End Get
            Set(ByVal Value As System.Windows.Forms.TabDrawMode)
                m_widget.DrawMode = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> <AlwaysVisible()> Public Property Enabled() As Boolean
            Get
                ' Enabled is read through isEnabledControl rather than m_widget.Enabled, and the
                ' setter uses the same helper for its comparison and for the text it records.
                Return isEnabledControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If Not isEnabledControl(m_widget).Equals(Value) Then

                    'Enabled status
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "Enabled"
                    If isEnabledControl(m_widget) = True Then
                        lastVals(0) = "TRUE"
                    Else
                        lastVals(0) = "FALSE"
                    End If
                    ' The new state is read back after setEnabledControlStr instead of being taken
                    ' from Value, so the command records what the helper actually applied, as
                    ' "TRUE" or "FALSE".
                    Call setEnabledControlStr(m_widget, Value)
                    If isEnabledControl(m_widget) = True Then
                        currVals(0) = "TRUE"
                    Else
                        currVals(0) = "FALSE"
                    End If
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> <System.ComponentModel.BrowsableAttribute(True)> Public Property Font() As System.Drawing.Font
            Get
                Return m_widget.Font
            End Get
            Set(ByVal Value As System.Drawing.Font)
                If Not m_widget.Font.Equals(Value) Then

                    'Font
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "Font"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    m_widget.Font = Value
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> <System.ComponentModel.BrowsableAttribute(True)> Public Property ForeColor() As System.Drawing.Color
            Get
                Return m_widget.ForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.ForeColor.Equals(Value) Then

                    'Fore color
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "ForeColor"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    m_widget.ForeColor = Value
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> <AlwaysVisible()> Public Property HotTrack() As Boolean
            Get
                Return m_widget.HotTrack
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.HotTrack.Equals(Value) Then

                    'Hot track
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "HotTrack"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    m_widget.HotTrack = Value
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Shadows Property ImageList() As System.Windows.Forms.ImageList
            Get
                ' This shadowed ImageList belongs to the wrapper itself, not the real control. It
                ' is hidden from the grid and is kept as a copy of the real control's list by the
                ' constructor and by the ImageListName setter.
                Return MyBase.ImageList
            End Get
            Set(ByVal Value As System.Windows.Forms.ImageList)
                MyBase.ImageList = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> <System.ComponentModel.DescriptionAttribute("The ImageList component from which node images are taken")> <System.ComponentModel.CategoryAttribute("Appearance")> <System.ComponentModel.TypeConverterAttribute(GetType(PD_StringConverter))> <AlwaysVisible()> Public Property ImageListName() As String
            Get
                Dim idx As Integer, lstNames() As String
                Dim lstImages() As System.Windows.Forms.ImageList
                Dim lstCount As Integer
                ' ImageListName shows the real control's image list by its name among the form's
                ' lists; a list that is not found there shows as Nothing.
                Call getImageLists(m_form, lstImages, lstNames, lstCount)
                idx = Array.IndexOf(lstImages, m_widget.ImageList)
                If (idx < 0) Then
                    Return Nothing
                Else
                    Return lstNames(idx)
                End If
            End Get
            Set(ByVal Value As String)
                'Image list
                Dim idx As Integer, currVal As String, lstNames() As String
                Dim lstImages() As System.Windows.Forms.ImageList
                Dim lstCount As Integer
                ' The current name is worked out the same way as in the getter, so choosing the
                ' name already shown records nothing.
                Call getImageLists(m_form, lstImages, lstNames, lstCount)
                idx = Array.IndexOf(lstImages, m_widget.ImageList)
                If (idx < 0) Then
                    currVal = Nothing
                Else
                    currVal = lstNames(idx)
                End If
                ' VB string equality treats Nothing as equal to "", so when no list is selected,
                ' choosing an empty name is not counted as a change.
                If Not (currVal = Value) Then
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "ImageList"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    ' PD_WidgetMgr.getImageListFromName turns the name into an ImageList, and the
                    ' wrapper's own copy is updated right after so the two stay in step.
                    m_widget.ImageList = PD_WidgetMgr.getImageListFromName(m_form, Value)
                    Me.ImageList = m_widget.ImageList
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Property ImeMode() As System.Windows.Forms.ImeMode
            Get
                Return m_widget.ImeMode
            End Get
            Set(ByVal Value As System.Windows.Forms.ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> <AlwaysVisible()> Public Property Location() As System.Drawing.Point
            Get
                Return m_widget.Location
            End Get
            Set(ByVal Value As System.Drawing.Point)
                ' Location is recorded as the PosX and PosY pair, hence the count of 2; lastVals
                ' has three slots and currVals two, and only indices 0 and 1 are filled.
                If Not m_widget.Location.Equals(Value) Then

                    'Control location
                    Dim propNames(2) As String
                    Dim lastVals(2) As String
                    Dim currVals(1) As String
                    propNames(0) = "PosX"
                    propNames(1) = "PosY"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, lastVals(1))
                    m_widget.Location = Value
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, currVals(1))
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 2)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> <System.ComponentModel.BrowsableAttribute(True)> Public Property Multiline() As Boolean
            Get
                Return m_widget.Multiline
            End Get
            Set(ByVal Value As Boolean)
                ' Multiline's before and after text comes from this class's own
                ' getDynamicPropertyValue branch, through getBoolName.
                If Not m_widget.Multiline.Equals(Value) Then

                    'Multiline
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "Multiline"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    m_widget.Multiline = Value
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.DescriptionAttribute("The unique name of the UI component")> <AlwaysVisible()> <System.ComponentModel.BrowsableAttribute(True)> <System.ComponentModel.CategoryAttribute("Design")> Public Property Name() As String
            Get
                Return m_widget.Name
            End Get
            Set(ByVal Value As String)
                If Not m_widget.Name.Equals(Value) Then
                    ' An invalid new name ends the setter with no change and no command.
                    If Not PD_WidgetMgr.checkValidNewControlName(Value, m_widget, m_form, True) Then Exit Property

                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "Name"
                    ' The old name is captured directly rather than through the manager, and the
                    ' new one is taken from Value.
                    lastVals(0) = m_widget.Name
                    m_widget.Name = Value
                    currVals(0) = Value
                    ' Here the first two arguments are the old name and then the new one, where
                    ' every other setter passes the current name twice.
                    m_form.addEditPropCommand(lastVals(0), currVals(0), propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Property Padding() As System.Drawing.Point
            Get
                Return m_widget.Padding
            End Get
            Set(ByVal Value As System.Drawing.Point)
                m_widget.Padding = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Property RightToLeft() As System.Windows.Forms.RightToLeft
            Get
                Return m_widget.RightToLeft
            End Get
            Set(ByVal Value As System.Windows.Forms.RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Property ShowToolTips() As Boolean
            Get
                Return m_widget.ShowToolTips
            End Get
            Set(ByVal Value As Boolean)
                m_widget.ShowToolTips = Value
            End Set
        End Property

        <AlwaysVisible()> <System.ComponentModel.BrowsableAttribute(True)> Public Property Size() As System.Drawing.Size
            Get
                Return m_widget.Size
            End Get
            Set(ByVal Value As System.Drawing.Size)
                ' Size is recorded the same way as Location, as the SizeX and SizeY pair with a
                ' count of 2.
                If Not m_widget.Size.Equals(Value) Then

                    'Control size
                    Dim propNames(2) As String
                    Dim lastVals(2) As String
                    Dim currVals(1) As String
                    propNames(0) = "SizeX"
                    propNames(1) = "SizeY"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, lastVals(1))
                    m_widget.Size = Value
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(1), Nothing, currVals(1))
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 2)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> <System.ComponentModel.BrowsableAttribute(True)> Public Property SizeMode() As System.Windows.Forms.TabSizeMode
            Get
                Return m_widget.SizeMode
            End Get
            Set(ByVal Value As System.Windows.Forms.TabSizeMode)
                ' SizeMode's text comes from this class's own branch, through
                ' getTabControlSizeModeName.
                If Not m_widget.SizeMode.Equals(Value) Then

                    'Size mode
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "SizeMode"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    m_widget.SizeMode = Value
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> <AlwaysVisible()> Public Property TabIndex() As Integer
            Get
                Return m_widget.TabIndex
            End Get
            Set(ByVal Value As Integer)
                If Not m_widget.TabIndex.Equals(Value) Then

                    'Tab index
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "TabIndex"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    m_widget.TabIndex = Value
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Overloads Property TabPages() As System.Windows.Forms.TabControl.TabPageCollection
            Get
                ' The page collection can be read, but its setter discards the value, like
                ' DataBindings.
                Return m_widget.TabPages
            End Get
            Set(ByVal Value As System.Windows.Forms.TabControl.TabPageCollection)
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Overloads Property TabStop() As Boolean
            Get
                Return m_widget.TabStop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.TabStop = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(False)> Public Overloads Property Tag() As Object
            Get
                Return m_widget.Tag
            End Get
            Set(ByVal Value As Object)
                m_widget.Tag = Value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> <AlwaysVisible()> Public Property Text() As String
            Get
                Return m_widget.Text
            End Get
            Set(ByVal Value As String)
                If Not m_widget.Text.Equals(Value) Then

                    'Text
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "Text"
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, lastVals(0))
                    m_widget.Text = Value
                    Call m_widgetMgr.getDynamicPropertyValue(propNames(0), Nothing, currVals(0))
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.DescriptionAttribute("The tool tip text that appears when the mouse hovers over the UI component")> <System.ComponentModel.CategoryAttribute("Behavior")> <AlwaysVisible()> <System.ComponentModel.BrowsableAttribute(True)> Public Property ToolTip() As String
            Get
                ' ToolTip is not read from any control property. Its text comes only from the
                ' manager, and because this class's own branches do not include ToolTip, it is
                ' whatever the base getDynamicPropertyValue supplies.
                Dim v As String
                Call m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, v)
                Return v
            End Get
            Set(ByVal Value As String)
                Dim v As String
                ' The comparison uses the manager's text, so setting the same tooltip again
                ' records nothing.
                Call m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, v)
                If Not v = Value Then

                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "ToolTip"
                    lastVals(0) = v
                    ' The text is written through setDynamicPropertyValue, and the recorded new
                    ' value is the requested text, not a value read back afterwards.
                    Call m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
                    currVals(0) = Value
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(True)> <AlwaysVisible()> Public Property Visible() As Boolean
            Get
                ' Visible mirrors Enabled: it is read through isVisibleControl rather than the
                ' control's own Visible property.
                Return isVisibleControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If Not isVisibleControl(m_widget).Equals(Value) Then

                    'Visible status
                    Dim propNames(1) As String
                    Dim lastVals(1) As String
                    Dim currVals(1) As String
                    propNames(0) = "Visible"
                    If isVisibleControl(m_widget) = True Then
                        lastVals(0) = "TRUE"
                    Else
                        lastVals(0) = "FALSE"
                    End If
                    ' As with Enabled, the recorded new state is read back after
                    ' setVisibleControlStr rather than taken from Value.
                    Call setVisibleControlStr(m_widget, Value)
                    If isVisibleControl(m_widget) = True Then
                        currVals(0) = "TRUE"
                    Else
                        currVals(0) = "FALSE"
                    End If
                    Call m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propNames, lastVals, currVals, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

    End Class

End Class
