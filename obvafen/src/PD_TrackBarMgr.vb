' Keeps a WinForms TrackBar and a sparse list of its attributes in step, inside a property-sheet
' form built on PD_WidgetMgr. setControl and saveControlUI copy the live control into the list;
' only values that differ from the defaults in getDefPropValue are kept. assignPropertiesToControl
' goes the other way: each attribute comes from the list or its default, and the numbers are
' clamped before they reach the control. The get and set dynamic-property methods read or write
' one named attribute as text. The nested wrapper gives the property grid a proxy whose edits are
' recorded as undo/redo commands on the owning form.
Option Explicit On

Imports System.Windows.Forms
Imports System.ComponentModel

Imports pdnetlayer

''' <summary>
''' PD_TrackBarMgr is a form derived from the PD_WidgetMgr class for managing the creation
''' of UI components of type "TrackBar".  In the PD Dialog Editor MDI form set, this form is
''' treated as a Property Sheet.Property sheets are the docked forms on the right side of
''' the MDI form that show the property grid and other tools.
''' </summary>
''' <remarks>
''' this form is MDI child of frmPDStudio only
''' see also:  PD_WidgetMgr
''' </remarks>
Public Class PD_TrackBarMgr

    ''' <summary>
    ''' Text that defForeColorName returns as the default fore color mode for this widget type.
    ''' </summary>
    Private Const DEF_FORE_COLOR As String = "WindowText"

    ''' <summary>
    ''' Compared with the output of PD_WinTypeMgr.getOrientationName and passed to
    ''' getOrientationFromName, so it must use exactly the spelling those helpers use.
    ''' </summary>
    Private Const DEF_ORIENTATION As String = "Horizontal"

    ' special System.Windows.Forms.TrackBarMgr attribute value
    Private Const MAX_RANGE_VALUE As Integer = Short.MaxValue

    ''' <summary>
    ''' Default tick style name. Like DEF_ORIENTATION, it is compared with the helper's name text
    ''' and parsed back through getTickStyleFromName.
    ''' </summary>
    Private Const DEF_TICK_STYLE As String = "BottomRight"


    ''' <summary>
    ''' Builds the designer parts first, then titles the property grid and adds it to this form's
    ''' controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_propertyGrid.Text = "TrackBar Property Page"
        ' The grid is added only after its Text is set, so it carries the TrackBar caption from
        ' the moment it is shown.
        Me.Controls.Add(m_propertyGrid)
    End Sub

    ''' <summary>
    ''' property page close event handler routine called when the form closes.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Special processing notes that form has several
    ''' traps for erroneous textbox data, so this function is necessary to insure
    ''' that any data input by the user will be applied to the selected UI component.
    ''' </remarks>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        'save any new user data in textboxes
        m_propertyGrid.gridClosing()

        'invoke the PropertyPage close delegate 
        If Not IsNothing(m_ppgCloseEventHandler) Then
            ' gridClosing runs before the close delegate, so values still being typed in grid text
            ' boxes are applied before any listener reacts to the close.
            m_ppgCloseEventHandler.Invoke()
        End If

    End Sub


    ''' <summary>
    ''' Return the string literal of the default ForeColorMode value
    ''' </summary>
    ''' <returns>
    ''' see also:  PD_WinTypeMgr.getColorModeName
    ''' </returns>
    ''' <remarks></remarks>
    Protected Overrides Function defForeColorName() As String
        ' Overrides the base default, so TrackBars created here start with this fore color mode
        ' instead of the base value.
        Return DEF_FORE_COLOR
    End Function

    ''' <summary>
    ''' Return the predefined default value for the specified control attribute
    ''' </summary>
    ''' <param name="name">[in] name of the control attribute</param>
    ''' <returns>the default attribute value</returns>
    ''' <remarks>
    ''' This function is resposible for maintaining a list of control-specific default values.
    ''' The superclass is called first and then the subclass is called in case of name conflicts.
    '''
    ''' Note:  Not all control attribute values need a default value, but all will be called at
    '''        startup for verification.
    ''' </remarks>
    Public Overrides Function getDefPropValue(ByVal name As String) As String

        'call the superclass
        Dim result As String = MyBase.getDefPropValue(name)

        'if the superclass found it, then return now
        If Not (IsNothing(result)) Then Return result

        ' Each default below must equal the literal that setControl, saveControlUI and
        ' assignPropertiesToControl test against. If a stored value matches its default it is
        ' removed from the list, and a missing entry is rebuilt from these same numbers. Changing
        ' a default in one place only would make the round trip store or restore the wrong value.
        If name = "AutoSize" Then Return "TRUE"

        If name = "LargeChange" Then Return "5"

        If name = "Maximum" Then Return "10"

        If name = "Minimum" Then Return "0"

        If name = "Orientation" Then Return DEF_ORIENTATION

        If name = "SmallChange" Then Return "1"

        If name = "TickFrequency" Then Return "1"

        If name = "TickStyle" Then Return DEF_TICK_STYLE

        If name = "Value" Then Return "0"

        ' An unknown name gives an empty string, not Nothing. A caller can tell "known name with
        ' no TrackBar default" apart from the superclass's Nothing, which passes the lookup on to
        ' this subclass.
        Return ""
    End Function


    ''' <summary>
    ''' establish the control which will be created and associate the control's 
    ''' properties with this form's propertyGrid object for display and editing
    ''' </summary>
    ''' <param name="ctrl"></param>
    ''' <param name="assignToUI"></param>
    ''' <remarks></remarks>
    Public Overrides Sub setControl(ByVal ctrl As Control, ByVal assignToUI As Boolean)

        ' The check compares the runtime type name, so only a control whose class is named exactly
        ' TrackBar passes. Nothing passes too and clears the attribute list below. When the check
        ' fails, the method returns before the base call, leaving the current control and list as
        ' they were.
        If Not (IsNothing(ctrl)) AndAlso (Not (ctrl.GetType().Name.ToString() = "TrackBar")) Then
            MessageBox.Show("Internal Error: Control not a TrackBar", "Internal Error")
            Return
        End If

        ' The base call runs before the list is rebuilt below, so its own entries are set before
        ' the TrackBar-specific ones are added or removed.
        MyBase.setControl(ctrl, assignToUI)

        ' CType of Nothing gives Nothing, so tbr is Nothing exactly when ctrl was Nothing. That
        ' value picks the branch below.
        Dim tbr As TrackBar = CType(ctrl, TrackBar)

        ' The grid is given a new PD_PropEditWrapper around tbr rather than tbr itself. Edits made
        ' in the grid then go through the wrapper's undo-recording setters.
        If Not IsNothing(tbr) Then
            ' associate, set parent and siting for the designer
            m_propertyGrid.setWidget(m_form, tbr, New PD_PropEditWrapper(m_form, Me, tbr), Me)
        End If

        '
        ' establish the Control attributes and their default values
        If IsNothing(tbr) Then

            ' general properties
            removeProperty("AutoSize")

            ' With no control, every TrackBar entry is removed, leaving the list in its
            ' all-defaults state.
            removeProperty("LargeChange")   ' default = 5

            removeProperty("Maximum")   ' default = 10

            removeProperty("Minimum")   ' default = 0

            removeProperty("Orientation")

            removeProperty("SmallChange")

            ' appearance
            removeProperty("TickFrequency")

            removeProperty("TickStyle")

            ' Data
            removeProperty("Value")

        Else
            ' general properties
            If tbr.AutoSize Then
                ' From here to the end of the Else branch the list stays sparse. An attribute
                ' equal to its default is removed, and anything else is stored as text. For
                ' example, LargeChange 8 stores "8", while LargeChange 5 removes the entry. This
                ' block matches saveControlUI line for line, so keep the two in step.
                removeProperty("AutoSize")
            Else
                setProperty("AutoSize", "FALSE")
            End If

            ' The literals 5, 10, 0 and 1 in this block must equal the strings in getDefPropValue
            ' and the fallbacks in assignPropertiesToControl.
            If tbr.LargeChange = 5 Then
                removeProperty("LargeChange")
            Else
                setProperty("LargeChange", CStr(tbr.LargeChange))
            End If

            If tbr.Maximum = 10 Then
                removeProperty("Maximum")
            Else
                setProperty("Maximum", CStr(tbr.Maximum))
            End If

            If tbr.Minimum = 0 Then
                removeProperty("Minimum")
            Else
                setProperty("Minimum", CStr(tbr.Minimum))
            End If

            ' Orientation and TickStyle are compared by name text rather than by enum value, so
            ' the stored string is always whatever the PD_WinTypeMgr name helper produces.
            If PD_WinTypeMgr.getOrientationName(tbr.Orientation) = DEF_ORIENTATION Then
                removeProperty("Orientation")
            Else
                setProperty("Orientation", PD_WinTypeMgr.getOrientationName(tbr.Orientation))
            End If

            If tbr.SmallChange = 1 Then
                removeProperty("SmallChange")
            Else
                setProperty("SmallChange", CStr(tbr.SmallChange))
            End If

            ' appearance
            If tbr.TickFrequency = 1 Then
                removeProperty("TickFrequency")
            Else
                setProperty("TickFrequency", CStr(tbr.TickFrequency))
            End If
            If PD_WinTypeMgr.getTickStyleName(tbr.TickStyle) = DEF_TICK_STYLE Then
                removeProperty("TickStyle")
            Else
                setProperty("TickStyle", PD_WinTypeMgr.getTickStyleName(tbr.TickStyle))
            End If

            ' Data
            If tbr.Value = 0 Then
                removeProperty("Value")
            Else
                setProperty("Value", CStr(tbr.Value))
            End If

        End If

        'move on to establish the UI characteristics
        If (assignToUI = False) Then Return

        ' The control being designed is forced enabled and visible whatever its stored Enabled and
        ' Visible attributes say. Those attributes stay in the list and are not applied here.
        If Not IsNothing(m_control) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If

        ' This repaints the property sheet form itself, not the TrackBar.
        Refresh()

    End Sub


    ''' <summary>
    ''' bind the values in the property list to this UI component
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub assignPropertiesToControl()

        ' Returns quietly when no control is set, so the method can be called before setControl
        ' without effect.
        Dim tbr As TrackBar = CType(m_control, TrackBar)
        If IsNothing(tbr) Then Return

        ' Layout
        'Orientation As System.Windows.Forms.Orientation
        Dim index As Integer = findPropertyIndex("Orientation")
        ' Orientation is applied before the base assignment. In WinForms, changing a TrackBar's
        ' Orientation swaps its width and height, so whatever the base call assigns lands on the
        ' control after that swap.
        Dim orien As Orientation
        If index >= 0 Then
            orien = PD_WinTypeMgr.getOrientationFromName(m_propList(index).value)
        Else
            orien = PD_WinTypeMgr.getOrientationFromName(DEF_ORIENTATION)
        End If
        ' With no stored entry, the default name is parsed back, so the control always ends up
        ' with an explicit Orientation.
        tbr.Orientation = orien


        '------------------------------------------------------------------
        ' assign the standard Widget properties
        '------------------------------------------------------------------
        MyBase.assignPropertiesToControl()


        ' behavior

        index = findPropertyIndex("AutoSize")    'default = TRUE
        ' A missing AutoSize entry means TRUE, because the list only keeps AutoSize when it is
        ' FALSE.
        If index >= 0 Then
            tbr.AutoSize = PD_WinTypeMgr.getBoolFromName(m_propList(index).value)
        Else
            tbr.AutoSize = True
        End If

        ' int2 is reused as scratch for each numeric attribute below and finally holds the Value.
        Dim int2 As Integer
        index = findPropertyIndex("LargeChange")
        If index >= 0 Then
            int2 = PD_WinTypeMgr.strToInt(m_propList(index).value)
            ' A negative LargeChange is raised to 0, since the WinForms TrackBar rejects negative
            ' LargeChange with ArgumentOutOfRangeException. For example, "-3" becomes 0.
            If int2 < 0 Then int2 = 0

            tbr.LargeChange = int2
        Else
            tbr.LargeChange = 5
        End If

        ' maxVal and minVal are collected first and assigned only after both are known, so they
        ' can be clamped and ordered together.
        Dim maxVal As Integer
        index = findPropertyIndex("Maximum")
        If index >= 0 Then
            int2 = PD_WinTypeMgr.strToInt(m_propList(index).value)
            ' Each bound is clamped to the range plus or minus MAX_RANGE_VALUE, which is
            ' Short.MaxValue, 32767. For example, "40000" becomes 32767 and "-40000" becomes
            ' -32767.
            If int2 < -MAX_RANGE_VALUE Then int2 = -MAX_RANGE_VALUE
            If int2 > MAX_RANGE_VALUE Then int2 = MAX_RANGE_VALUE

            maxVal = int2
        Else
            maxVal = 10
        End If

        Dim minVal As Integer
        index = findPropertyIndex("Minimum")
        If index >= 0 Then
            int2 = PD_WinTypeMgr.strToInt(m_propList(index).value)
            If int2 < -MAX_RANGE_VALUE Then int2 = -MAX_RANGE_VALUE
            If int2 > MAX_RANGE_VALUE Then int2 = MAX_RANGE_VALUE

            minVal = int2
        Else
            minVal = 0
        End If

        ' If the bounds are reversed they are swapped rather than rejected. Minimum "20" with
        ' Maximum "5" gives the control 5 to 20.
        If (minVal > maxVal) Then
            int2 = minVal
            minVal = maxVal
            maxVal = int2
        End If
        ' Minimum is set before Maximum. After the swap above, minVal is at most maxVal, so both
        ' assignments describe one ordered range.
        tbr.Minimum = minVal
        tbr.Maximum = maxVal

        index = findPropertyIndex("SmallChange")
        If index >= 0 Then
            int2 = PD_WinTypeMgr.strToInt(m_propList(index).value)
            ' SmallChange gets the same clamp at 0 as LargeChange, for the same reason.
            If int2 < 0 Then int2 = 0

            tbr.SmallChange = int2
        Else
            tbr.SmallChange = 1
        End If

        ' appearance
        index = findPropertyIndex("TickFrequency")
        If index >= 0 Then
            ' TickFrequency is passed through without clamping. The parsed number is used as it
            ' is.
            tbr.TickFrequency = PD_WinTypeMgr.strToInt(m_propList(index).value)
        Else
            tbr.TickFrequency = 1
        End If

        index = findPropertyIndex("TickStyle")    '  default = "BottomRight"
        If index >= 0 Then
            tbr.TickStyle = PD_WinTypeMgr.getTickStyleFromName(m_propList(index).value)
        Else
            tbr.TickStyle = PD_WinTypeMgr.getTickStyleFromName(DEF_TICK_STYLE)
        End If

        ' data
        index = findPropertyIndex("Value")
        ' A missing Value entry means 0, matching the default removed by setControl and
        ' saveControlUI.
        If index >= 0 Then
            int2 = PD_WinTypeMgr.strToInt(m_propList(index).value)
        Else
            int2 = 0
        End If

        ' ensure value is within the bounds
        If (int2 < minVal) Then
            ' Value is clamped into the final range because TrackBar.Value throws
            ' ArgumentOutOfRangeException outside Minimum..Maximum. With range 0..10, a stored
            ' "50" becomes 10 and "-2" becomes 0.
            int2 = minVal
        ElseIf (int2 > maxVal) Then
            int2 = maxVal
        End If
        ' Value is assigned last, after both bounds, so the clamp above uses the range the control
        ' now has.
        tbr.Value = int2


        ' update the UI by refreshing the control
        tbr.Refresh()
    End Sub


    ''' <summary>
    ''' move values in the UI to the property descriptor Arrays 
    ''' </summary>
    ''' <returns>false if operation failed</returns>
    ''' <remarks>
    ''' the Cancel button will blindly assume the current UI matches the 
    ''' current property list so this function should not make changes to 
    ''' the properties, only the editable UI (textboxes, etc).
    ''' </remarks>
    Public Overrides Function saveControlUI() As Boolean

        ' The base save runs first. If it fails, no TrackBar entries are touched and False is
        ' passed on.
        If Not MyBase.saveControlUI() Then Return False

        ' can't use property descriptor values if m_control has not been created
        If IsNothing(m_control) Then Return False

        ' The cast assumes m_control is a TrackBar, as setControl only accepts one.
        Dim tbr As System.Windows.Forms.TrackBar
        tbr = CType(m_control, TrackBar)

        ' general properties
        If tbr.AutoSize Then
            ' This rebuilds the sparse list from the live control with the same default tests as
            ' setControl: defaults removed, other values stored as text. Edits made on the control
            ' since the last save are picked up here.
            removeProperty("AutoSize")
        Else
            setProperty("AutoSize", "FALSE")
        End If

        ' general properties
        If tbr.LargeChange = 5 Then
            removeProperty("LargeChange")
        Else
            setProperty("LargeChange", CStr(tbr.LargeChange))
        End If

        If tbr.Maximum = 10 Then
            removeProperty("Maximum")
        Else
            setProperty("Maximum", CStr(tbr.Maximum))
        End If

        If tbr.Minimum = 0 Then
            removeProperty("Minimum")
        Else
            setProperty("Minimum", CStr(tbr.Minimum))
        End If

        If PD_WinTypeMgr.getOrientationName(tbr.Orientation) = DEF_ORIENTATION Then
            removeProperty("Orientation")
        Else
            setProperty("Orientation", PD_WinTypeMgr.getOrientationName(tbr.Orientation))
        End If

        If tbr.SmallChange = 1 Then
            removeProperty("SmallChange")
        Else
            setProperty("SmallChange", CStr(tbr.SmallChange))
        End If

        ' appearance
        If tbr.TickFrequency = 1 Then
            removeProperty("TickFrequency")
        Else
            setProperty("TickFrequency", CStr(tbr.TickFrequency))
        End If
        If PD_WinTypeMgr.getTickStyleName(tbr.TickStyle) = DEF_TICK_STYLE Then
            removeProperty("TickStyle")
        Else
            setProperty("TickStyle", PD_WinTypeMgr.getTickStyleName(tbr.TickStyle))
        End If

        ' Data
        If tbr.Value = 0 Then
            removeProperty("Value")
        Else
            setProperty("Value", CStr(tbr.Value))
        End If

        '
        ' make sure the control is enabled and visible
        '
        If Not IsNothing(m_control) Then
            ' As in setControl, the design control is forced enabled and visible after saving,
            ' whatever the stored Enabled and Visible attributes hold.
            m_control.Enabled = True
            m_control.Visible = True
        End If
        ' True is only reached after the base save succeeded and every TrackBar attribute was
        ' written or removed.
        Return (True)

    End Function

    ''' <summary>
    ''' retrieve UI component attribute values commonly needed by other functions 
    ''' in this form if they are not already present in the m_propList.
    ''' </summary>
    ''' <param name="name">[in] attribute name</param>
    ''' <param name="args">[in] function subtype to retrieve</param>
    ''' <param name="value">[out] attribute value</param>
    ''' <returns>true unless the subtype/name is not found or recognized</returns>
    ''' <remarks>
    ''' the UI component valid at the time this function is called is m_control.
    ''' </remarks>
    Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean

        'call the superclass
        If MyBase.getDynamicPropertyValue(name, args, value) Then Return True

        ' Names the base handles are answered before this cast. A missing control then fails only
        ' for TrackBar-specific names.
        Dim tbr As System.Windows.Forms.TrackBar
        tbr = CType(m_control, TrackBar)
        If IsNothing(tbr) Then Return False

        'general attributes
        If name = "AutoSize" Then
            ' Unlike the sparse list, this always reports the control's current value, defaults
            ' included. The wrapper relies on that to capture full undo and redo text.
            value = PD_WinTypeMgr.getBoolName(tbr.AutoSize)
            Return (True)
        End If

        If name = "LargeChange" Then
            value = CStr(tbr.LargeChange)
            Return (True)
        End If

        If name = "Maximum" Then
            value = CStr(tbr.Maximum)
            Return (True)
        End If

        If name = "Minimum" Then
            value = CStr(tbr.Minimum)
            Return (True)
        End If

        If name = "Orientation" Then
            value = PD_WinTypeMgr.getOrientationName(tbr.Orientation)
            Return (True)
        End If

        If name = "SmallChange" Then
            value = CStr(tbr.SmallChange)
            Return (True)
        End If

        ' appearance
        If name = "TickFrequency" Then
            value = CStr(tbr.TickFrequency)
            Return (True)
        End If

        If name = "TickStyle" Then
            value = PD_WinTypeMgr.getTickStyleName(tbr.TickStyle)
            Return (True)
        End If

        ' data
        If name = "Value" Then
            value = CStr(tbr.Value)
            Return (True)
        End If

        ' Unknown names leave value empty and return False, so a caller never keeps text left over
        ' from an earlier lookup.
        value = ""
        Return (False)
    End Function

    ''' <summary>
    ''' set/store UI component attribute values commonly needed by other functions in this form 
    ''' if they are not already present in the m_propList and do not directly change the UI.
    ''' </summary>
    ''' <returns>false unless the subtype/name is recognized</returns>
    ''' <remarks>
    ''' this function is complementary to the GetDynamicPropertyValue function.
    ''' the UI component valid at the time this function is called is m_control.
    ''' </remarks>
    Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean

        ' changed is only set for Maximum, Minimum and Value. The names handled with an early
        ' Return below report success themselves.
        Dim changed As Boolean = False

        'call the superclass
        If MyBase.setDynamicPropertyValue(name, args, value) Then Return True

        Dim tbr As System.Windows.Forms.TrackBar
        tbr = CType(m_control, TrackBar)
        If IsNothing(tbr) Then Return False

        ' Exceptions thrown by the TrackBar setters or the parse helpers are caught below. The
        ' method then returns whatever changed holds at that moment.
        Try
            'general attributes
            If name = "AutoSize" Then
                ' AutoSize returns before the range logic, so setting it leaves Minimum, Maximum
                ' and Value untouched.
                tbr.AutoSize = PD_WinTypeMgr.getBoolFromName(value)
                Return True
            End If

            Dim int2 As Integer
            If name = "LargeChange" Then
                int2 = PD_WinTypeMgr.strToInt(value)
                ' As in assignPropertiesToControl, a negative change amount is raised to 0.
                If int2 < 0 Then int2 = 0
                tbr.LargeChange = int2
                Return True
            End If

            ' From here on, every name that has not returned passes through the range logic. The
            ' side not being set keeps the control's current bound.
            changed = False
            Dim maxVal As Integer
            If name = "Maximum" Then
                maxVal = PD_WinTypeMgr.strToInt(value)
                changed = True
            Else
                maxVal = tbr.Maximum
            End If

            Dim minVal As Integer
            If name = "Minimum" Then
                minVal = PD_WinTypeMgr.strToInt(value)
                changed = True
            Else
                minVal = tbr.Minimum
            End If

            ' Both bounds are clamped to plus or minus 32767 whichever one was supplied, and then
            ' put in order. With Minimum 5 and name Maximum set to "3", the swap gives Minimum 3
            ' and Maximum 5.
            If minVal < -MAX_RANGE_VALUE Then minVal = -MAX_RANGE_VALUE
            If minVal > MAX_RANGE_VALUE Then minVal = MAX_RANGE_VALUE
            If maxVal < -MAX_RANGE_VALUE Then maxVal = -MAX_RANGE_VALUE
            If maxVal > MAX_RANGE_VALUE Then maxVal = MAX_RANGE_VALUE
            If minVal > maxVal Then
                int2 = minVal
                minVal = maxVal
                maxVal = int2
            End If
            ' These two assignments run for every name that reaches this point, including
            ' Orientation, SmallChange, TickFrequency, TickStyle and unknown names. For those
            ' names the range and Value are written back with the control's own values, after
            ' clamping and ordering.
            tbr.Minimum = minVal
            tbr.Maximum = maxVal

            ' Orientation, SmallChange, TickFrequency and TickStyle return True here, after the
            ' range re-assignment above has already run.
            If name = "Orientation" Then
                tbr.Orientation = PD_WinTypeMgr.getOrientationFromName(value)
                Return (True)
            End If

            If name = "SmallChange" Then
                int2 = PD_WinTypeMgr.strToInt(value)
                If int2 < 0 Then int2 = 0
                tbr.SmallChange = int2
                Return (True)
            End If

            ' appearance
            If name = "TickFrequency" Then
                ' TickFrequency is passed through without the clamp at 0 used for the change
                ' amounts.
                tbr.TickFrequency = PD_WinTypeMgr.strToInt(value)
                Return (True)
            End If

            If name = "TickStyle" Then
                tbr.TickStyle = PD_WinTypeMgr.getTickStyleFromName(value)
                Return (True)
            End If

            ' data
            If name = "Value" Then
                ' Value is parsed here and clamped below against the bounds just assigned. For
                ' example, "99" with range 0..10 stores 10 and returns True.
                int2 = PD_WinTypeMgr.strToInt(value)
                changed = True
            Else
                int2 = tbr.Value
            End If

            ' For any other name, the control's current Value is re-clamped into the possibly new
            ' range. Changing Maximum from 10 to 4 while Value is 7 moves Value to 4.
            If (int2 < minVal) Then
                int2 = minVal
            ElseIf (int2 > maxVal) Then
                int2 = maxVal
            End If
            tbr.Value = int2

        Catch ex As Exception

        End Try

        ' True only when Maximum, Minimum or Value was named. An unknown name returns False,
        ' although the range and Value have been re-assigned by then.
        Return changed

    End Function


    ''' <summary>
    ''' inner class used as a wrapper for the UI component when communicating through PropertyGrid
    ''' </summary>
    ''' <remarks>
    ''' the PropertyGrid is widely used to provide an editing interface for class properties.
    ''' in this case, our WinForm is the "class" to be edited and property editing in the grid
    ''' is enabled when the grid is populated with a wrapper object which "contains" the real
    ''' widget being edited.  The wrapper object must thus proxy for all widget properies and
    ''' is defined here as an internal class inside PD_TrackBarMgr.
    ''' </remarks>
    Private Class PD_PropEditWrapper
        Inherits TrackBar

        ' manager object
        Private m_widget As TrackBar

        ''' <summary>
        ''' Form that receives each recorded edit through addEditPropCommand, holds the image
        ''' depository, and is refreshed after each change.
        ''' </summary>
        Private m_form As PD_WinForm

        ''' <summary>
        ''' Manager whose get and set dynamic-property methods give the before and after text for
        ''' each recorded edit, and store the ToolTip.
        ''' </summary>
        Private m_widgetMgr As PD_WidgetMgr

        ''' <summary>
        ''' If any argument is Nothing the constructor returns early and all three fields stay
        ''' Nothing. setControl only builds a wrapper when the TrackBar is not Nothing.
        ''' </summary>
        Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As TrackBar)
            ' The wrapper is itself a TrackBar so the grid sees the TrackBar property set. Every
            ' shadowed property reads and writes m_widget, never the wrapper's own base state.
            If IsNothing(form) Then Return
            If IsNothing(widgetMgr) Then Return
            If IsNothing(widget) Then Return
            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget
        End Sub

        '
        ' TrackBar control listing in order of PropertyGrid CATEGORIES (desc sort) then ALPHABETICALLY
        '
        '   MISC
        '=======
        <Browsable(False)> Public Shadows Property AccessibleDescription() As String
            Get
                ' Properties marked Browsable(False) are hidden from the grid and forward straight
                ' to m_widget, with no undo record and no refresh.
                Return m_widget.AccessibleDescription
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property

        <Browsable(False)> Public Shadows Property AccessibleName() As String
            Get
                Return m_widget.AccessibleName
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleName = Value
            End Set
        End Property

        <Browsable(False)> Public Shadows Property AccessibleRole() As String
            Get
                ' AccessibleRole travels as the decimal text of the enum's integer value. The
                ' getter converts with CStr and the setter parses it back with CInt before
                ' casting.
                Return CStr(m_widget.AccessibleRole)
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleRole = CType(CInt(Value), System.Windows.Forms.AccessibleRole)
            End Set
        End Property

        <Browsable(False)> Public Shadows Property AllowDrop() As Boolean
            Get
                Return m_widget.AllowDrop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property

        <Browsable(False)> Public Shadows Property Anchor() As AnchorStyles
            Get
                Return m_widget.Anchor
            End Get
            Set(ByVal Value As AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property


        '   Behavior
        '=============
        <AlwaysVisible(), Browsable(True)> Public Shadows Property AutoSize() As Boolean
            Get
                ' Each visible setter below follows the same order. It returns when the value is
                ' unchanged. Then it captures the undo text, applies the value to m_widget,
                ' captures the redo text, records one edit command on the form and refreshes the
                ' form. Capturing the text on both sides of the assignment is what lets undo and
                ' redo restore the exact before and after values.
                Return m_widget.AutoSize
            End Get
            Set(ByVal Value As Boolean)
                ' The early return on an equal value keeps the grid from recording no-op commands
                ' when it writes back an unchanged value.
                If m_widget.AutoSize.Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "AutoSize"
                ' Only index 0 is filled. The text comes from the manager's
                ' getDynamicPropertyValue, so it has the same format as the manager's stored
                ' attributes.
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widget.AutoSize = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                ' The widget's name goes in both name slots because the edit does not rename it.
                ' Only the Name property passes two different names.
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Public Shadows Property BackColor() As Color
            Get
                Return m_widget.BackColor
            End Get
            Set(ByVal Value As Color)
                If m_widget.BackColor.Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "BackColor"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widget.BackColor = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Public Shadows Property BackgroundImage() As Image
            Get
                Return m_widget.BackgroundImage
            End Get
            Set(ByVal Value As Image)
                ' Images are compared by reference with Is, so assigning a different but
                ' identical-looking image still records an edit.
                If Not (m_widget.BackgroundImage Is Value) Then
                    Dim strCmdName(1) As String
                    Dim undoValue(1) As String
                    Dim redoValue(1) As String
                    strCmdName(0) = "BackgroundImage"
                    m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                    m_widget.BackgroundImage = Value
                    ' The redo text is not read back from the manager. It is the image's
                    ' depository handle, found by lookup or, when the lookup gives a negative
                    ' handle, by adding the image to the depository.
                    Dim imgHandle As Integer = m_form.getImageHandleFromImageDepository(Value)
                    If imgHandle < 0 Then imgHandle = m_form.addImageToImageDepository(Value)
                    redoValue(0) = CStr(PD_WinTypeMgr.strToInt(CStr(imgHandle)))  ' do not want to add the reg key of our directory every time to the value string
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> Public Shadows Property CausesValidation() As Boolean
            Get
                Return m_widget.CausesValidation
            End Get
            Set(ByVal Value As Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property

        <Browsable(False)> Public Shadows Property ContextMenu() As ContextMenu
            Get
                Return m_widget.ContextMenu
            End Get
            Set(ByVal Value As ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Public Shadows Property Cursor() As Cursor
            Get
                Return m_widget.Cursor
            End Get
            Set(ByVal Value As Cursor)
                If m_widget.Cursor.Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "Cursor"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widget.Cursor = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' The setter ignores the assigned value, so only the widget's existing binding collection
        ''' is ever exposed.
        ''' </summary>
        <Browsable(False)> Public Shadows Property DataBindings() As ControlBindingsCollection
            Get
                Return m_widget.DataBindings
            End Get
            Set(ByVal Value As ControlBindingsCollection)
                ' nothing to do
            End Set
        End Property

        ''' <summary>
        ''' property to get/set the control docking position/orientation
        ''' </summary>
        ''' <value>
        ''' valid orientations include DockStyle.[Left|Right|Top|Bottom|Fill]
        ''' </value>
        ''' <remarks>
        ''' </remarks>
        <AlwaysVisible(), Browsable(True)> Public Shadows Property Dock() As DockStyle
            Get
                ' Dock is recorded with position and size because docking in WinForms can move and
                ' resize the control. Undo has to put the bounds back, not only the dock style.
                Return m_widget.Dock
            End Get
            Set(ByVal Value As DockStyle)
                If m_widget.Dock.Equals(Value) Then Return
                ' Five slots are filled: Dock, PosX, PosY, SizeX and SizeY. Each is captured
                ' before and after the change in the same order.
                Dim strCmdName(5) As String
                Dim undoValue(5) As String
                Dim redoValue(5) As String
                strCmdName(0) = "Dock"
                strCmdName(1) = "PosX"
                strCmdName(2) = "PosY"
                strCmdName(3) = "SizeX"
                strCmdName(4) = "SizeY"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widgetMgr.getDynamicPropertyValue(strCmdName(1), Nothing, undoValue(1))
                m_widgetMgr.getDynamicPropertyValue(strCmdName(2), Nothing, undoValue(2))
                m_widgetMgr.getDynamicPropertyValue(strCmdName(3), Nothing, undoValue(3))
                m_widgetMgr.getDynamicPropertyValue(strCmdName(4), Nothing, undoValue(4))
                ' The after snapshots are taken only once the new Dock has been applied, so they
                ' hold the bounds the docking produced.
                m_widget.Dock = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_widgetMgr.getDynamicPropertyValue(strCmdName(1), Nothing, redoValue(1))
                m_widgetMgr.getDynamicPropertyValue(strCmdName(2), Nothing, redoValue(2))
                m_widgetMgr.getDynamicPropertyValue(strCmdName(3), Nothing, redoValue(3))
                m_widgetMgr.getDynamicPropertyValue(strCmdName(4), Nothing, redoValue(4))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 5)      ' five (5) = change sizes
                m_form.Refresh()
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Public Shadows Property Enabled() As Boolean
            Get
                ' Enabled is read through PD_WidgetMgr.isEnabledControl instead of
                ' m_widget.Enabled. The design control's own Enabled is forced True in setControl
                ' and saveControlUI.
                Return PD_WidgetMgr.isEnabledControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If PD_WidgetMgr.isEnabledControl(m_widget).Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "Enabled"
                ' The undo and redo text is built locally as TRUE or FALSE from isEnabledControl,
                ' not through getDynamicPropertyValue.
                If PD_WidgetMgr.isEnabledControl(m_widget) Then
                    undoValue(0) = "TRUE"
                Else
                    undoValue(0) = "FALSE"
                End If
                ' The redo text is read back after setEnabledControlStr rather than copied from
                ' Value, so it records the state that actually took effect.
                PD_WidgetMgr.setEnabledControlStr(m_widget, Value)
                If PD_WidgetMgr.isEnabledControl(m_widget) Then
                    redoValue(0) = "TRUE"
                Else
                    redoValue(0) = "FALSE"
                End If
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Public Shadows Property Font() As Font
            Get
                Return m_widget.Font
            End Get
            Set(ByVal Value As Font)
                ' Font is compared with Equals, so an equivalent new Font object does not record
                ' an edit.
                If Not (m_widget.Font.Equals(Value)) Then
                    Dim strCmdName(1) As String
                    Dim undoValue(1) As String
                    Dim redoValue(1) As String
                    strCmdName(0) = "Font"
                    m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                    m_widget.Font = Value
                    m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Public Shadows Property ForeColor() As Color
            Get
                Return m_widget.ForeColor
            End Get
            Set(ByVal Value As Color)
                If m_widget.ForeColor.Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "ForeColor"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widget.ForeColor = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        <Browsable(False)> Public Shadows Property ImeMode() As ImeMode
            Get
                Return m_widget.ImeMode
            End Get
            Set(ByVal Value As ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property

        ''' <summary>
        ''' The grid writes the value straight to m_widget here. The clamping in the manager's
        ''' setDynamicPropertyValue does not apply on this path.
        ''' </summary>
        <Browsable(True), AlwaysVisible()> Public Shadows Property LargeChange() As Integer
            Get
                Return m_widget.LargeChange
            End Get
            Set(ByVal Value As Integer)
                If m_widget.LargeChange.Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "LargeChange"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widget.LargeChange = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' property to get/set the widget control position
        ''' </summary>
        ''' <value>in ScreenCoord dialog units</value>
        ''' <remarks>
        ''' </remarks>
        <AlwaysVisible(), Browsable(True)> Public Shadows Property Location() As Point
            Get
                Return m_widget.Location
            End Get
            Set(ByVal Value As Point)
                ' PosX and PosY are captured as one edit, with the form command code for position
                ' changes.
                If m_widget.Location.Equals(Value) Then Return
                Dim strCmdName(2) As String
                Dim undoValue(2) As String
                Dim redoValue(1) As String
                strCmdName(0) = "PosX"
                strCmdName(1) = "PosY"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widgetMgr.getDynamicPropertyValue(strCmdName(1), Nothing, undoValue(1))
                m_widget.Location = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_widgetMgr.getDynamicPropertyValue(strCmdName(1), Nothing, redoValue(1))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 2)      ' two (2) = change positions
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' The new Maximum goes straight to the TrackBar. WinForms itself adjusts Minimum and Value
        ''' when the new bound crosses them, and that adjustment happens before the redo text is
        ''' read.
        ''' </summary>
        <AlwaysVisible(), Browsable(True)> Public Shadows Property Maximum() As Integer
            Get
                Return m_widget.Maximum
            End Get
            Set(ByVal Value As Integer)
                ' Only the Maximum text is captured, so any change WinForms makes to Minimum or
                ' Value in that step is not part of this record.
                If m_widget.Maximum.Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "Maximum"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widget.Maximum = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Public Shadows Property Minimum() As Integer
            Get
                Return m_widget.Minimum
            End Get
            Set(ByVal Value As Integer)
                If m_widget.Minimum.Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "Minimum"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widget.Minimum = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Name is the one property placed in the Design category with its own description.
        ''' </summary>
        <Browsable(True), AlwaysVisible(), Description("The unique name of the UI component"), Category("Design")> Public Shadows Property Name() As String
            Get
                Return m_widget.Name
            End Get
            Set(ByVal Value As String)
                If m_widget.Name.Equals(Value) Then Return
                ' A new name that fails checkValidNewControlName is dropped without recording
                ' anything.
                If Not PD_WidgetMgr.checkValidNewControlName(Value, m_widget, m_form, True) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "Name"
                undoValue(0) = m_widget.Name
                m_widget.Name = Value
                redoValue(0) = Value
                ' Old and new names are passed as the first two arguments. The command can then
                ' find the widget under either name when undoing or redoing.
                m_form.addEditPropCommand(undoValue(0), redoValue(0), strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        ' Layout
        <AlwaysVisible(), Browsable(True)> Public Shadows Property Orientation() As System.Windows.Forms.Orientation
            Get
                Return m_widget.Orientation
            End Get
            Set(ByVal Value As System.Windows.Forms.Orientation)
                If m_widget.Orientation.Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "Orientation"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widget.Orientation = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' RightToLeft is hidden from the grid and forwarded without an undo record.
        ''' </summary>
        <Browsable(False)> Public Shadows Property RightToLeft() As RightToLeft
            Get
                Return m_widget.RightToLeft
            End Get
            Set(ByVal Value As RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Public Shadows Property Size() As Size
            Get
                Return m_widget.Size
            End Get
            Set(ByVal Value As Size)
                ' SizeX and SizeY are captured as one edit and recorded with the same command code
                ' as Location.
                If m_widget.Size.Equals(Value) Then Return
                Dim strCmdName(2) As String
                Dim undoValue(2) As String
                Dim redoValue(1) As String
                strCmdName(0) = "SizeX"
                strCmdName(1) = "SizeY"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widgetMgr.getDynamicPropertyValue(strCmdName(1), Nothing, undoValue(1))
                m_widget.Size = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_widgetMgr.getDynamicPropertyValue(strCmdName(1), Nothing, redoValue(1))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 2)
                m_form.Refresh()
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Public Shadows Property SmallChange() As Integer
            Get
                Return m_widget.SmallChange
            End Get
            Set(ByVal Value As Integer)
                If m_widget.SmallChange.Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "SmallChange"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widget.SmallChange = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Public Shadows Property TabIndex() As Integer
            Get
                Return m_widget.TabIndex
            End Get
            Set(ByVal Value As Integer)
                If m_widget.TabIndex.Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "TabIndex"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widget.TabIndex = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' TabStop and Tag are hidden and forwarded directly, with no undo record.
        ''' </summary>
        <Browsable(False)> Public Shadows Property TabStop() As Boolean
            Get
                Return m_widget.TabStop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.TabStop = Value
            End Set
        End Property

        <Browsable(False)> Public Shadows Property Tag() As Object
            Get
                Return m_widget.Tag
            End Get
            Set(ByVal Value As Object)
                m_widget.Tag = Value
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Public Shadows Property Text() As String
            Get
                Return m_widget.Text
            End Get
            Set(ByVal Value As String)
                ' Text is compared with Equals on the current text, so an unchanged string records
                ' nothing.
                If Not (m_widget.Text.Equals(Value)) Then
                    Dim strCmdName(1) As String
                    Dim undoValue(1) As String
                    Dim redoValue(1) As String
                    strCmdName(0) = "Text"
                    m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                    m_widget.Text = Value
                    m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Public Shadows Property TickFrequency() As Integer
            Get
                Return m_widget.TickFrequency
            End Get
            Set(ByVal Value As Integer)
                If m_widget.TickFrequency.Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "TickFrequency"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widget.TickFrequency = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        <AlwaysVisible(), Browsable(True)> Public Shadows Property TickStyle() As System.Windows.Forms.TickStyle
            Get
                Return m_widget.TickStyle
            End Get
            Set(ByVal Value As System.Windows.Forms.TickStyle)
                If m_widget.TickStyle.Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "TickStyle"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widget.TickStyle = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' TrackBar has no ToolTip member, so this property is added rather than shadowed. Its
        ''' value lives only in the manager's dynamic properties.
        ''' </summary>
        <AlwaysVisible(), Browsable(True), Category("Behavior"), Description("The tool tip text that appears when the mouse hovers over the UI component")> Public Property ToolTip() As String
            Get
                Dim strText As String = Nothing
                ' The getter goes through the manager. strText stays Nothing if the manager does
                ' not fill it.
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, strText)
                Return strText
            End Get
            Set(ByVal Value As String)
                Dim strText As String = Nothing
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, strText)
                ' The current text is fetched first so that an unchanged tooltip records nothing.
                ' The fetched text then becomes the undo value.
                If Not (strText = Value) Then
                    Dim strCmdName(1) As String
                    Dim undoValue(1) As String
                    Dim redoValue(1) As String
                    strCmdName(0) = "ToolTip"
                    undoValue(0) = strText
                    ' The redo text is the assigned Value itself, not a read-back, because the
                    ' tooltip is stored in the manager rather than on the control.
                    m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
                    redoValue(0) = Value
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' The grid writes Value straight to the TrackBar, so it is not clamped the way
        ''' assignPropertiesToControl and setDynamicPropertyValue clamp it.
        ''' </summary>
        <AlwaysVisible(), Browsable(True)> Public Shadows Property Value() As Integer
            Get
                Return m_widget.Value
            End Get
            Set(ByVal Value As Integer)
                ' The parameter shadows the property name inside the setter, so Value here means
                ' the new integer, not this property.
                If m_widget.Value.Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "Value"
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, undoValue(0))
                m_widget.Value = Value
                m_widgetMgr.getDynamicPropertyValue(strCmdName(0), Nothing, redoValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Public Shadows Property Visible() As Boolean
            Get
                ' Visible follows the same pattern as Enabled: it is read through
                ' isVisibleControl, because setControl and saveControlUI force the control's own
                ' Visible to True.
                Return PD_WidgetMgr.isVisibleControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If PD_WidgetMgr.isVisibleControl(m_widget).Equals(Value) Then Return
                Dim strCmdName(1) As String
                Dim undoValue(1) As String
                Dim redoValue(1) As String
                strCmdName(0) = "Visible"
                If PD_WidgetMgr.isVisibleControl(m_widget) Then
                    undoValue(0) = "TRUE"
                Else
                    undoValue(0) = "FALSE"
                End If
                ' The redo text is read back after setVisibleControlStr, so it records the state
                ' that actually took effect.
                PD_WidgetMgr.setVisibleControlStr(m_widget, Value)
                If PD_WidgetMgr.isVisibleControl(m_widget) Then
                    redoValue(0) = "TRUE"
                Else
                    redoValue(0) = "FALSE"
                End If
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, strCmdName, undoValue, redoValue, 1)      ' one (1) = change properties
                m_form.Refresh()
            End Set
        End Property

    End Class

End Class
