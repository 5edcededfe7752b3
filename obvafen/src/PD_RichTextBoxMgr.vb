' Manages a RichTextBox placed on a designer form. It keeps a list of named property values that
' differ from the control's defaults, writes that list onto the live control, rebuilds it from the
' control, and shows the control in a property grid through a nested wrapper class. setControl
' binds a control, or clears the list when given none; assignPropertiesToControl applies the list;
' saveControlUI reads it back. All three follow the same rule: a property equal to its default is
' removed from the list, not stored. getDynamicPropertyValue and setDynamicPropertyValue read and
' write live values by name as text, and each defers to the base class first. The wrapper's
' setters use getDynamicPropertyValue to capture before and after values and hand them to the form
' as edit commands.
Option Strict Off
Option Explicit On 

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Resources
Imports System.ComponentModel

''' <summary>
''' Each override below asks the base class first and handles a RichTextBox property name only when
''' the base has not already answered, so any name the base knows can never reach the type-specific
''' branches here.
''' </summary>
Public Class PD_RichTextBoxMgr
    Inherits PD_WidgetMgr

    ''' <summary>
    ''' Defaults are kept as text because the property list stores strings. getDefPropValue,
    ''' setControl, assignPropertiesToControl and saveControlUI all share them, so changing one
    ''' changes both which value is left out on save and what a missing entry restores to.
    ''' </summary>
    Const DEF_BACK_COLOR As String = "Window"
    Const DEF_BORDER_STYLE As String = "Fixed3D"
    Const DEF_CURSOR As String = "IBeam"
    Const DEF_FORE_COLOR As String = "WindowText"
    ''' <summary>
    ''' This equals the largest Integer value, so a control whose MaxLength was never lowered keeps
    ''' no MaxLength entry in the list.
    ''' </summary>
    Const DEF_MAXLENGTH As Integer = 2147483647
    Const DEF_SCROLLBARS As String = "Both"
    ''' <summary>
    ''' setControl compares this as text against the output of PD_WinTypeMgr.getFontName, so it must
    ''' match that format character for character, or an unchanged font is still stored.
    ''' assignPropertiesToControl also parses it with getFontFromName when no SelectionFont entry
    ''' exists.
    ''' </summary>
    Const DEF_SELFONT As String = """Microsoft Sans Serif"", 8.25pt"

    ''' <summary>
    ''' Builds the form that holds the property grid. The grid's caption is set through its Control
    ''' base, and the grid is added to this form's controls only after InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ' set the form's caption
        CType(m_propertyGrid, Control).Text = "RichTextBox Property Page"

        ' Without this Add the grid would exist but never appear on the property page.
        Me.Controls.Add(m_propertyGrid)
    End Sub 'New

    ''' <summary>
    ''' Lets the grid do its own close handling before the optional close handler runs, so the
    ''' handler is notified only after gridClosing has finished.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        m_propertyGrid.gridClosing()

        ' A close handler left as Nothing is simply skipped; no notification is sent.
        If Not IsNothing(m_ppgCloseEventHandler) Then
            m_ppgCloseEventHandler.Invoke()
        End If

    End Sub 'OnClosing

    ''' <summary>
    ''' Supplies the default foreground colour name for a RichTextBox to the base class, which works
    ''' with names rather than Color values.
    ''' </summary>
    Protected Overrides Function defForeColorName() As String

        defForeColorName = DEF_FORE_COLOR
    End Function

    ''' <summary>
    ''' Default background colour name for this control type, taken from DEF_BACK_COLOR.
    ''' </summary>
    Protected Overrides Function defBackColorName() As String

        defBackColorName = DEF_BACK_COLOR
    End Function

    ''' <summary>
    ''' Default cursor name for this control type, taken from DEF_CURSOR.
    ''' </summary>
    Protected Overrides Function defCursorName() As String

        defCursorName = DEF_CURSOR
    End Function

    ''' <summary>
    ''' Returns the default text for a property name. Any non-Nothing answer from the base class
    ''' wins, even an empty string, and only otherwise is the RichTextBox table below consulted.
    ''' Names are matched with StrComp against the exact spellings listed.
    ''' </summary>
    Overrides Function getDefPropValue(ByVal name As String) As String

        Dim existVal As String
        existVal = MyBase.getDefPropValue(name)
        ' The test is for Nothing, not for empty, so a base class that returns "" still ends the
        ' lookup here.
        If (Not IsNothing(existVal)) Then
            getDefPropValue = existVal
            Exit Function
        End If

        If StrComp(name, "AutoWordSelection") = 0 Then
            getDefPropValue = "FALSE"
        ElseIf StrComp(name, "BorderStyle") = 0 Then
            getDefPropValue = DEF_BORDER_STYLE
        ElseIf StrComp(name, "BulletIndent") = 0 Then
            getDefPropValue = "0"
        ElseIf StrComp(name, "DetectUrls") = 0 Then
            getDefPropValue = "TRUE"
        ElseIf StrComp(name, "MaxLength") = 0 Then
            ' The Integer constant is returned as the text "2147483647" through the implicit
            ' conversion that Option Strict Off permits.
            getDefPropValue = DEF_MAXLENGTH
        ElseIf StrComp(name, "Multiline") = 0 Then
            getDefPropValue = "TRUE"
        ElseIf StrComp(name, "ReadOnly") = 0 Then
            getDefPropValue = "FALSE"
        ElseIf StrComp(name, "RightMargin") = 0 Then
            getDefPropValue = "0"
        ElseIf StrComp(name, "ScrollBars") = 0 Then
            getDefPropValue = DEF_SCROLLBARS
        ElseIf StrComp(name, "SelectionFont") = 0 Then
            getDefPropValue = DEF_SELFONT
        ElseIf StrComp(name, "ShowSelectionMargin") = 0 Then
            getDefPropValue = "FALSE"
        ElseIf StrComp(name, "WordWrap") = 0 Then
            getDefPropValue = "TRUE"
        ElseIf StrComp(name, "ZoomFactor") = 0 Then
            getDefPropValue = "1"
        Else
            ' An unknown name yields an empty string, not Nothing, so callers cannot tell "no
            ' default" from "default is empty".
            getDefPropValue = ""
        End If

    End Function

    ''' <summary>
    ''' Binds a control to this manager and brings the property list in line with it. A non-Nothing
    ''' control whose runtime type name is not exactly RichTextBox is rejected with a message before
    ''' the base class sees it. Passing Nothing is accepted, and then every RichTextBox entry is
    ''' cleared from the list. When assignToUI is True, the bound control is then enabled and shown,
    ''' and this form is refreshed.
    ''' </summary>
    Public Overrides Sub setControl(ByVal ctrl As Control, ByVal assignToUI As Boolean)
        Dim wgt As RichTextBox
        Dim dummyWgt As RichTextBox

        If (Not IsNothing(ctrl)) Then
            ' The check compares GetType.Name as text, not type compatibility, so a subclass such
            ' as PD_PropEditWrapper fails here and its value is never bound.
            If StrComp(ctrl.GetType.Name.ToString, "RichTextBox", CompareMethod.Binary) <> 0 Then
                MessageBox.Show("Internal Error: Control not a RichTextBox", "Internal Error")
                Exit Sub
            End If
        End If

        ' call base class method
        MyBase.setControl(ctrl, assignToUI)

        'ensure that we are not getting the PD_PropEditWrapper class
        wgt = CType(ctrl, RichTextBox)

        ' trap any matters
        If (Not IsNothing(wgt)) Then
            ' The grid receives both the control and a new wrapper around it. The wrapper's
            ' setters are what turn property edits into recorded edit commands on m_form.
            m_propertyGrid.setWidget(m_form, wgt, New PD_PropEditWrapper(m_form, Me, wgt), Me)
        End If

        ' initialize type-specific property list with any
        ' incoming assigned properities or with defaults
        If (IsNothing(wgt)) Then

            ' Only with no control bound does this branch run. All thirteen type-specific entries
            ' are then removed below, leaving just what the base class keeps.
            dummyWgt = New RichTextBox

            If IsNothing(dummyWgt) Then
                Exit Sub
            End If
            removeProperty("AutoWordSelection")
            removeProperty("BorderStyle")
            removeProperty("BulletIndent")
            removeProperty("DetectUrls")
            removeProperty("MaxLength")
            removeProperty("Multiline")
            removeProperty("ReadOnly")
            removeProperty("RightMargin")
            removeProperty("ScrollBars")
            removeProperty("SelectionFont")
            removeProperty("ShowSelectionMargin")
            removeProperty("WordWrap")
            removeProperty("ZoomFactor")
        Else
            ' **************************************************************
            ' *REMINDER:please comment exactly why a Default value is set
            ' *         in the section below.
            ' **************************************************************
            ' NOTE: in *all* cases we set the default value *here*
            '       only if the *current wgt value* is different
            '       from its *actual* default value, e.g. an empty
            '       string "".  If it is not different, then remove
            '       the property.
            If Not wgt.AutoWordSelection Then 'default is FALSE
                ' AutoWordSelection is stored only when True, since False is its default.
                removeProperty("AutoWordSelection")
            Else
                setProperty("AutoWordSelection", "TRUE")
            End If

            ' BorderStyle is compared here as an enum value, but when it differs it is stored as
            ' the text from getBorderStyleName, the same form saveControlUI writes.
            If wgt.BorderStyle = BorderStyle.Fixed3D Then 'default is Fixed3D
                removeProperty("BorderStyle")
            Else
                setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(wgt.BorderStyle))
            End If

            If wgt.BulletIndent = 0 Then 'default is 0
                removeProperty("BulletIndent")
            Else
                ' The integer is stored as its decimal text by implicit conversion, so an indent
                ' of 15 becomes "15".
                setProperty("BulletIndent", wgt.BulletIndent)
            End If

            ' DetectUrls defaults to True, so only the value False is written.
            If wgt.DetectUrls Then 'default is TRUE
                removeProperty("DetectUrls")
            Else
                setProperty("DetectUrls", "FALSE")
            End If

            If wgt.MaxLength = DEF_MAXLENGTH Then 'default is 2147483647
                removeProperty("MaxLength")
            Else
                ' MaxLength is stored as text only when lowered; for example, 500 becomes "500".
                setProperty("MaxLength", wgt.MaxLength)
            End If

            ' Multiline defaults to True here, matching assignPropertiesToControl, which turns it
            ' on when no entry exists.
            If wgt.Multiline Then 'default is TRUE
                removeProperty("Multiline")
            Else
                setProperty("Multiline", "FALSE")
            End If

            If Not wgt.ReadOnly Then 'default is FALSE
                removeProperty("ReadOnly")
            Else
                setProperty("ReadOnly", "TRUE")
            End If

            ' A RightMargin of 0 is the default and leaves no entry; any other width is stored as
            ' its decimal text.
            If wgt.RightMargin = 0 Then
                removeProperty("RightMargin")
            Else
                setProperty("RightMargin", wgt.RightMargin)
            End If

            ' ScrollBars is compared as text. The current value is turned into a name and matched
            ' against DEF_SCROLLBARS, and any other name is stored as that same text.
            If StrComp(PD_WinTypeMgr.getRichTextBoxScrollBarsName(wgt.ScrollBars), DEF_SCROLLBARS) = 0 Then 'default is "Both"
                removeProperty("ScrollBars")
            Else
                setProperty("ScrollBars", PD_WinTypeMgr.getRichTextBoxScrollBarsName(wgt.ScrollBars))
            End If

            ' The font is compared through its text form. A selection font that produces exactly
            ' DEF_SELFONT gets no entry, and any other font is stored in that text form.
            If StrComp(PD_WinTypeMgr.getFontName(wgt.SelectionFont), DEF_SELFONT) = 0 Then 'default value is {Name=Microsoft Sans Serif, Size=8.25, Units=3, GdiCharSet=1, GdiVerticalFont=False}
                removeProperty("SelectionFont")
            Else
                setProperty("SelectionFont", PD_WinTypeMgr.getFontName(wgt.SelectionFont))
            End If

            If Not wgt.ShowSelectionMargin Then 'default is FALSE
                removeProperty("ShowSelectionMargin")
            Else
                setProperty("ShowSelectionMargin", "TRUE")
            End If

            If wgt.WordWrap Then 'default is TRUE
                removeProperty("WordWrap")
            Else
                setProperty("WordWrap", "FALSE")
            End If

            ' ZoomFactor is a Single compared against 1. A zoom of 1.5 would be stored as "1.5",
            ' although assignPropertiesToControl reads the entry back through strToInt.
            If wgt.ZoomFactor = 1 Then 'default is 1
                removeProperty("ZoomFactor")
            Else
                setProperty("ZoomFactor", wgt.ZoomFactor)
            End If

        End If

        ' turn on/off widget
        If Not assignToUI Then
            Exit Sub
        End If

        ' This step is skipped when no control ends up bound, for example after
        ' setControl(Nothing, True).
        If (Not IsNothing(m_control)) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If
        ' Redraws this property-page form after the control has been made visible.
        Refresh()

    End Sub

    'set the initial property values on the incoming control widget
    'Note: this assumes that the property list has been set
    Overloads Overrides Sub assignPropertiesToControl()
        ' call the default base method
        MyBase.assignPropertiesToControl()

        ' Every type-specific property is written on every call. It takes its list entry when one
        ' exists and its default otherwise, so a removed entry resets the control to the default.
        ' Booleans become True only when the stored text compares equal to "TRUE"; any other text,
        ' such as "1" or "yes", gives False.
        Dim index As Integer
        Dim value As Integer
        Dim wgt As RichTextBox

        ' The cast yields Nothing when no control is bound, and then nothing beyond the base step
        ' happens.
        wgt = CType(m_control, RichTextBox)

        If IsNothing(wgt) Then Exit Sub

        ' contol-specific settings
        index = findPropertyIndex("AutoWordSelection")
        If index >= 0 Then
            ' With no entry, AutoWordSelection goes back to False, its default.
            If StrComp(m_propList(index).value, "TRUE") = 0 Then
                wgt.AutoWordSelection = True
            Else
                wgt.AutoWordSelection = False
            End If
        Else
            wgt.AutoWordSelection = False
        End If

        index = findPropertyIndex("BorderStyle")
        If index >= 0 Then
            ' The stored name is converted back to an enum with getBorderStyleFromName, the
            ' counterpart of the getBorderStyleName text written on save.
            wgt.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(m_propList(index).value)
        Else
            wgt.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(DEF_BORDER_STYLE)
        End If

        index = findPropertyIndex("BulletIndent")
        If index >= 0 Then
            ' Numeric entries go through PD_WinTypeMgr.strToInt before being assigned.
            wgt.BulletIndent = PD_WinTypeMgr.strToInt(m_propList(index).value)
        Else
            wgt.BulletIndent = 0
        End If

        index = findPropertyIndex("DetectUrls")
        If index >= 0 Then
            If StrComp(m_propList(index).value, "TRUE") = 0 Then
                wgt.DetectUrls = True
            Else
                wgt.DetectUrls = False
            End If
        Else
            ' DetectUrls, Multiline and WordWrap default to True, so a missing entry turns them
            ' on. The save side removes their entries only when they are True, which keeps the two
            ' sides in step.
            wgt.DetectUrls = True
        End If

        index = findPropertyIndex("MaxLength")
        If index >= 0 Then
            wgt.MaxLength = PD_WinTypeMgr.strToInt(m_propList(index).value)
        Else
            ' With no entry, MaxLength returns to the Integer maximum held in DEF_MAXLENGTH.
            wgt.MaxLength = DEF_MAXLENGTH
        End If

        index = findPropertyIndex("Multiline")
        If index >= 0 Then
            If StrComp(m_propList(index).value, "TRUE") = 0 Then
                wgt.Multiline = True
            Else
                wgt.Multiline = False
            End If
        Else
            wgt.Multiline = True
        End If

        index = findPropertyIndex("ReadOnly")
        If index >= 0 Then
            If StrComp(m_propList(index).value, "TRUE") = 0 Then
                wgt.ReadOnly = True
            Else
                wgt.ReadOnly = False
            End If
        Else
            wgt.ReadOnly = False
        End If

        index = findPropertyIndex("RightMargin")
        If index >= 0 Then
            wgt.RightMargin = PD_WinTypeMgr.strToInt(m_propList(index).value)
        Else
            wgt.RightMargin = 0
        End If

        index = findPropertyIndex("ScrollBars")
        If index >= 0 Then
            wgt.ScrollBars = PD_WinTypeMgr.getRichTextBoxScrollBarsFromName(m_propList(index).value)
        Else
            ' Defaults for enum- and font-valued properties are parsed from the same text
            ' constants the save side compares against.
            wgt.ScrollBars = PD_WinTypeMgr.getRichTextBoxScrollBarsFromName(DEF_SCROLLBARS)
        End If

        index = findPropertyIndex("SelectionFont")
        If index >= 0 Then
            ' The selection font is rebuilt from its stored text by getFontFromName.
            wgt.SelectionFont = PD_WinTypeMgr.getFontFromName(m_propList(index).value)
        Else
            wgt.SelectionFont = PD_WinTypeMgr.getFontFromName(DEF_SELFONT)
        End If

        index = findPropertyIndex("ShowSelectionMargin")
        If index >= 0 Then
            If StrComp(m_propList(index).value, "TRUE") = 0 Then
                wgt.ShowSelectionMargin = True
            Else
                wgt.ShowSelectionMargin = False
            End If
        Else
            wgt.ShowSelectionMargin = False
        End If

        index = findPropertyIndex("WordWrap")
        If index >= 0 Then
            If StrComp(m_propList(index).value, "TRUE") = 0 Then
                wgt.WordWrap = True
            Else
                wgt.WordWrap = False
            End If
        Else
            wgt.WordWrap = True
        End If

        index = findPropertyIndex("ZoomFactor")
        If index >= 0 Then
            ' ZoomFactor is parsed as an integer and clamped to 1..63 before use, so a stored "0"
            ' gives 1 and a stored "100" gives 63.
            value = PD_WinTypeMgr.strToInt(m_propList(index).value)
            If value < 1 Then
                value = 1
            ElseIf value > 63 Then
                value = 63
            End If
            wgt.ZoomFactor = value
        Else
            wgt.ZoomFactor = 1
        End If

        ' Repaints the control once, after all properties have been applied.
        wgt.Refresh()

    End Sub 'assignPropertiesToControl

    ''' <summary>
    ''' Rebuilds the RichTextBox part of the property list from the live control after the base
    ''' class has saved its own part. If the base fails, the function returns False without touching
    ''' these entries. With no bound control the result is True and the list is left as it is. The
    ''' default rules match setControl, except that BorderStyle is compared by name here and
    ''' SelectionFont is always written.
    ''' </summary>
    Overrides Function saveControlUI() As Boolean
        Dim wgt As RichTextBox

        If Not MyBase.saveControlUI() Then
            saveControlUI = False
            Exit Function
        End If

        saveControlUI = True

        ' True is already set at this point, so having no control is reported as a successful
        ' save.
        If IsNothing(m_control) Then Exit Function

        wgt = CType(m_control, RichTextBox)

        If Not wgt.AutoWordSelection Then 'default is FALSE
            removeProperty("AutoWordSelection")
        Else
            setProperty("AutoWordSelection", "TRUE")
        End If

        ' Unlike setControl, which compares the enum, BorderStyle is checked here through its name
        ' against DEF_BORDER_STYLE.
        If StrComp(PD_WinTypeMgr.getBorderStyleName(wgt.BorderStyle), DEF_BORDER_STYLE) = 0 Then 'default is "Fixed3D"
            removeProperty("BorderStyle")
        Else
            setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(wgt.BorderStyle))
        End If

        If wgt.BulletIndent = 0 Then 'default is 0
            removeProperty("BulletIndent")
        Else
            setProperty("BulletIndent", wgt.BulletIndent)
        End If

        If wgt.DetectUrls Then 'default is TRUE
            removeProperty("DetectUrls")
        Else
            setProperty("DetectUrls", "FALSE")
        End If

        If wgt.MaxLength = DEF_MAXLENGTH Then 'default is 2147483647
            removeProperty("MaxLength")
        Else
            setProperty("MaxLength", wgt.MaxLength)
        End If

        ' True counts as the default, matching the True that assignPropertiesToControl uses when
        ' the entry is missing.
        If wgt.Multiline Then 'default is TRUE, not sure if it should be TRUE or FALSE by default (TRUE is when you open a new RichTextBox)
            removeProperty("Multiline")
        Else
            setProperty("Multiline", "FALSE")
        End If

        If Not wgt.ReadOnly Then 'default is FALSE
            removeProperty("ReadOnly")
        Else
            setProperty("ReadOnly", "TRUE")
        End If

        If wgt.RightMargin = 0 Then
            removeProperty("RightMargin")
        Else
            setProperty("RightMargin", wgt.RightMargin)
        End If

        If StrComp(PD_WinTypeMgr.getRichTextBoxScrollBarsName(wgt.ScrollBars), DEF_SCROLLBARS) = 0 Then 'default is "Both"
            removeProperty("ScrollBars")
        Else
            setProperty("ScrollBars", PD_WinTypeMgr.getRichTextBoxScrollBarsName(wgt.ScrollBars))
        End If

        ' SelectionFont is stored unconditionally, even when it equals DEF_SELFONT, so after a
        ' save with a bound control the list always holds a SelectionFont entry.
        setProperty("SelectionFont", PD_WinTypeMgr.getFontName(wgt.SelectionFont))

        If Not wgt.ShowSelectionMargin Then 'default is FALSE
            removeProperty("ShowSelectionMargin")
        Else
            setProperty("ShowSelectionMargin", "TRUE")
        End If

        If wgt.WordWrap Then 'default is TRUE
            removeProperty("WordWrap")
        Else
            setProperty("WordWrap", "FALSE")
        End If

        If wgt.ZoomFactor = 1 Then 'default is 1
            removeProperty("ZoomFactor")
        Else
            setProperty("ZoomFactor", wgt.ZoomFactor)
        End If

        ' turn on/off widget
        If (Not IsNothing(m_control)) Then
            ' The control is left enabled and visible after every save that gets this far.
            m_control.Enabled = True
            m_control.Visible = True
        End If
    End Function

    ''' <summary>
    ''' Reads a live property by name into value as text and returns True when the name was handled.
    ''' Besides the persisted properties, it reports runtime state that is never stored, such as
    ''' CanUndo, Modified, SelectionStart and TextLength. With no bound control the result is False
    ''' and value is left untouched; an unknown name also returns False and sets value to an empty
    ''' string.
    ''' </summary>
    Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean

        If MyBase.getDynamicPropertyValue(name, args, value) Then
            getDynamicPropertyValue = True
            Exit Function
        End If

        Dim wgt As RichTextBox

        wgt = CType(m_control, RichTextBox)

        If IsNothing(wgt) Then
            getDynamicPropertyValue = False
            Exit Function
        End If

        If StrComp(name, "AutoWordSelection") = 0 Then
            ' Booleans are formatted by getBoolName; integer properties below are assigned
            ' directly to the String parameter, so an indent of 15 comes out as "15".
            value = PD_WinTypeMgr.getBoolName(wgt.AutoWordSelection)
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "BorderStyle") = 0 Then
            value = PD_WinTypeMgr.getBorderStyleName(wgt.BorderStyle)
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "BulletIndent") = 0 Then
            value = wgt.BulletIndent
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "CanRedo") = 0 Then
            value = PD_WinTypeMgr.getBoolName(wgt.CanRedo)
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "CanUndo") = 0 Then
            value = PD_WinTypeMgr.getBoolName(wgt.CanUndo)
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "DetectUrls") = 0 Then
            value = PD_WinTypeMgr.getBoolName(wgt.DetectUrls)
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "MaxLength") = 0 Then
            value = wgt.MaxLength
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "Modified") = 0 Then
            value = PD_WinTypeMgr.getBoolName(wgt.Modified)
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "Multiline") = 0 Then
            value = PD_WinTypeMgr.getBoolName(wgt.Multiline)
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "ReadOnly") = 0 Then
            value = PD_WinTypeMgr.getBoolName(wgt.ReadOnly)
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "RightMargin") = 0 Then
            value = wgt.RightMargin
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "ScrollBars") = 0 Then
            value = PD_WinTypeMgr.getRichTextBoxScrollBarsName(wgt.ScrollBars)
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "SelectedText") = 0 Then
            ' SelectedText and the Selection* values describe the current selection, so they
            ' change as the user selects text even when no property is edited.
            value = wgt.SelectedText
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "SelectionAlignment") = 0 Then
            value = PD_WinTypeMgr.getTextAlignName(wgt.SelectionAlignment)
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "SelectionBullet") = 0 Then
            value = PD_WinTypeMgr.getBoolName(wgt.SelectionBullet)
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "SelectionCharOffset") = 0 Then
            value = wgt.SelectionCharOffset
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "SelectionColor") = 0 Then
            ' SelectionColor is formatted by getColorName, while setDynamicPropertyValue parses it
            ' back with Color.FromName.
            value = PD_WinTypeMgr.getColorName((wgt.SelectionColor))
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "SelectionFont") = 0 Then
            value = PD_WinTypeMgr.getFontName(wgt.SelectionFont)
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "SelectionHangingIndent") = 0 Then
            value = wgt.SelectionHangingIndent
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "SelectionIndent") = 0 Then
            value = wgt.SelectionIndent
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "SelectionLength") = 0 Then
            value = wgt.SelectionLength
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "SelectionRightIndent") = 0 Then
            value = wgt.SelectionRightIndent
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "SelectionStart") = 0 Then
            value = wgt.SelectionStart
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "ShowSelectionMargin") = 0 Then
            value = PD_WinTypeMgr.getBoolName(wgt.ShowSelectionMargin)
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "TextLength") = 0 Then
            value = wgt.TextLength
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "WordWrap") = 0 Then
            value = PD_WinTypeMgr.getBoolName(wgt.WordWrap)
            getDynamicPropertyValue = True
        ElseIf StrComp(name, "ZoomFactor") = 0 Then
            value = wgt.ZoomFactor
            getDynamicPropertyValue = True
        Else
            value = ""
            getDynamicPropertyValue = False
        End If

    End Function

    ''' <summary>
    ''' Writes a live property from text by name and returns True when the name was handled. Any
    ''' exception raised while parsing or assigning is caught and reported only as False.
    ''' Runtime-only names that the getter reports, such as CanUndo, Modified and TextLength, are
    ''' not accepted here and return False.
    ''' </summary>
    Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean

        If MyBase.setDynamicPropertyValue(name, args, value) Then
            setDynamicPropertyValue = True
            Exit Function
        End If

        Dim wgt As RichTextBox
        Dim ivalue As Integer

        ' With no bound control, nothing is written and False is returned, after the base class
        ' has already declined the name.
        wgt = CType(m_control, RichTextBox)

        If IsNothing(wgt) Then
            setDynamicPropertyValue = False
            Exit Function
        End If

        Try

            If StrComp(name, "AutoWordSelection") = 0 Then
                wgt.AutoWordSelection = PD_WinTypeMgr.getBoolFromName(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "BorderStyle") = 0 Then
                wgt.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "BulletIndent") = 0 Then
                wgt.BulletIndent = PD_WinTypeMgr.strToInt(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "DetectUrls") = 0 Then
                wgt.DetectUrls = PD_WinTypeMgr.getBoolFromName(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "MaxLength") = 0 Then
                ' A negative MaxLength is raised to 0, so "-5" sets a limit of 0.
                ivalue = PD_WinTypeMgr.strToInt(value)
                If ivalue < 0 Then
                    ivalue = 0
                ElseIf ivalue > DEF_MAXLENGTH Then
                    ivalue = DEF_MAXLENGTH
                End If
                wgt.MaxLength = ivalue
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "Multiline") = 0 Then
                wgt.Multiline = PD_WinTypeMgr.getBoolFromName(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "AddItems") = 0 Then
                If Not PD_WinFormTools.stringEmpty(wgt.Text) Then
                    wgt.Text = wgt.Text & Chr(10)
                End If
                wgt.Text = wgt.Text & value
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "ReadOnly") = 0 Then
                wgt.ReadOnly = PD_WinTypeMgr.getBoolFromName(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "RightMargin") = 0 Then
                wgt.RightMargin = PD_WinTypeMgr.strToInt(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "ScrollBars") = 0 Then
                wgt.ScrollBars = PD_WinTypeMgr.getRichTextBoxScrollBarsFromName(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "SelectedText") = 0 Then
                ' Assigning SelectedText replaces the current selection with value, or inserts it
                ' at the caret when nothing is selected.
                wgt.SelectedText = value
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "SelectionAlignment") = 0 Then
                wgt.SelectionAlignment = PD_WinTypeMgr.getTextAlignFromName(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "SelectionBullet") = 0 Then
                wgt.SelectionBullet = PD_WinTypeMgr.getBoolFromName(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "SelectionCharOffset") = 0 Then
                ' SelectionCharOffset is clamped to -2000..2000, so "2500" sets 2000 and "-3000"
                ' sets -2000.
                ivalue = PD_WinTypeMgr.strToInt(value)
                If ivalue < -2000 Then
                    ivalue = -2000
                ElseIf ivalue > 2000 Then
                    ivalue = 2000
                End If
                wgt.SelectionCharOffset = ivalue
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "SelectionColor") = 0 Then
                ' The colour is looked up with Color.FromName, so the text must be a colour name,
                ' not numeric components.
                wgt.SelectionColor = Color.FromName(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "SelectionFont") = 0 Then
                wgt.SelectionFont = PD_WinTypeMgr.getFontFromName(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "SelectionHangingIndent") = 0 Then
                wgt.SelectionHangingIndent = PD_WinTypeMgr.strToInt(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "SelectionIndent") = 0 Then
                wgt.SelectionIndent = PD_WinTypeMgr.strToInt(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "SelectionLength") = 0 Then
                wgt.SelectionLength = PD_WinTypeMgr.strToInt(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "SelectionRightIndent") = 0 Then
                wgt.SelectionRightIndent = PD_WinTypeMgr.strToInt(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "SelectionStart") = 0 Then
                wgt.SelectionStart = PD_WinTypeMgr.strToInt(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "ShowSelectionMargin") = 0 Then
                wgt.ShowSelectionMargin = PD_WinTypeMgr.getBoolFromName(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "WordWrap") = 0 Then
                wgt.WordWrap = PD_WinTypeMgr.getBoolFromName(value)
                setDynamicPropertyValue = True
            ElseIf StrComp(name, "ZoomFactor") = 0 Then
                ' The same 1..63 clamp as in assignPropertiesToControl: "0" sets 1 and "64" sets
                ' 63.
                ivalue = PD_WinTypeMgr.strToInt(value)
                If ivalue < 1 Then
                    ivalue = 1
                ElseIf ivalue > 63 Then
                    ivalue = 63
                End If
                wgt.ZoomFactor = ivalue
                setDynamicPropertyValue = True
            Else
                setDynamicPropertyValue = False
            End If
        Catch exc As Exception
            ' Any failure in the branches above ends up here, so a caller cannot tell a parse
            ' error from a value the control refused.
            setDynamicPropertyValue = False
        End Try

    End Function

    ''' <summary>
    ''' A RichTextBox subclass that acts as the property-grid face of the real control; every
    ''' shadowed property reads and writes m_widget, not the wrapper itself. Browsable(False)
    ''' properties are hidden from the grid and passed straight through without a record.
    ''' Browsable(True) setters skip assignments that change nothing, capture the old text, apply
    ''' the change, capture the new text, pass both to m_form.addEditPropCommand and refresh the
    ''' form.
    ''' </summary>
    Private Class PD_PropEditWrapper

        Inherits RichTextBox

        ''' <summary>
        ''' These are the form that receives edit commands, the manager used to read values as text,
        ''' and the real control that every property forwards to.
        ''' </summary>
        Private m_form As PD_WinForm = Nothing
        Private m_widgetMgr As PD_WidgetMgr = Nothing
        Private m_widget As RichTextBox = Nothing

        ''' <summary>
        ''' If any argument is Nothing, the constructor returns early and all three fields stay
        ''' Nothing.
        ''' </summary>
        Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As RichTextBox)
            If IsNothing(form) Then Exit Sub
            If IsNothing(widgetMgr) Then Exit Sub
            If IsNothing(widget) Then Exit Sub
            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget
        End Sub

        ''' <summary>
        ''' This property is hidden from the grid: a change goes straight to the control, and no
        ''' edit command is recorded.
        ''' </summary>
        <Browsable(False)> Shadows Property AcceptsTab() As Boolean
            Get
                AcceptsTab = m_widget.AcceptsTab
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AcceptsTab = Value
            End Set
        End Property

        <Browsable(False)> Shadows Property AccessibleDescription() As String
            Get
                AccessibleDescription = m_widget.AccessibleDescription
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property

        <Browsable(False)> Shadows Property AccessibleName() As String
            Get
                AccessibleName = m_widget.AccessibleName
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleName = Value
            End Set
        End Property

        ''' <summary>
        ''' AccessibleRole is exposed as the numeric text of the enum. The setter parses that text
        ''' back with CInt, so text that is not a number makes the assignment throw.
        ''' </summary>
        <Browsable(False)> Shadows Property AccessibleRole() As String
            Get
                AccessibleRole = CStr(m_widget.AccessibleRole)
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleRole = CInt(Value)
            End Set
        End Property

        <Browsable(False)> Shadows Property AllowDrop() As Boolean
            Get
                AllowDrop = m_widget.AllowDrop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property

        <Browsable(False)> Shadows Property Anchor() As System.Windows.Forms.AnchorStyles
            Get
                Anchor = m_widget.Anchor
            End Get
            Set(ByVal Value As AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property

        <Browsable(False)> Shadows Property AutoSize() As Boolean
            Get
                AutoSize = m_widget.AutoSize
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AutoSize = Value
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property AutoWordSelection() As Boolean
            Get
                AutoWordSelection = m_widget.AutoWordSelection
            End Get
            Set(ByVal Value As Boolean)
                ' Equal values return early, so no empty command is recorded. The manager is asked
                ' for the text before and after the change, rather than formatting Value here, so
                ' both texts come out in the same form. The last argument, 1, is the number of
                ' array entries filled.
                If m_widget.AutoWordSelection.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "AutoWordSelection"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.AutoWordSelection = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property BackColor() As Color
            Get
                BackColor = m_widget.BackColor
            End Get
            Set(ByVal Value As Color)
                ' BackColor is not among the names handled in this class, so both captured texts
                ' come from the base class's getDynamicPropertyValue; the same holds for Cursor,
                ' Font, ForeColor, Dock, TabIndex, Text and the position and size names.
                If m_widget.BackColor.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "BackColor"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.BackColor = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property BackgroundImage() As System.Drawing.Image
            Get
                BackgroundImage = m_widget.BackgroundImage
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' The comparison is by reference, so assigning an equal but separate image object
                ' still records a command.
                If m_widget.BackgroundImage Is Value Then
                    Exit Property
                End If
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                Dim m_imageCount As Integer
                m_propName(0) = "BackgroundImage"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.BackgroundImage = Value
                ' The new value is recorded as the image's index in the form's image depository,
                ' not as text read back from the control. A negative lookup result means the image
                ' is not there yet, so it is added first and the index of the new entry is used.
                m_imageCount = m_form.getImageHandleFromImageDepository(Value)
                If m_imageCount < 0 Then
                    m_imageCount = m_form.addImageToImageDepository(Value)
                End If
                m_newPropValue(0) = PD_WinTypeMgr.strToInt(m_imageCount)
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property BorderStyle() As BorderStyle
            Get
                BorderStyle = m_widget.BorderStyle
            End Get
            Set(ByVal Value As BorderStyle)
                ' BorderStyle follows the common pattern; its texts come from the
                ' getBorderStyleName branch of getDynamicPropertyValue.
                If m_widget.BorderStyle.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "BorderStyle"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.BorderStyle = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property BulletIndent() As Integer
            Get
                BulletIndent = m_widget.BulletIndent
            End Get
            Set(ByVal Value As Integer)
                ' The indent is recorded as decimal text captured before and after the assignment.
                If m_widget.BulletIndent.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "BulletIndent"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.BulletIndent = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(False)> Shadows Property CausesValidation() As Boolean
            Get
                CausesValidation = m_widget.CausesValidation
            End Get
            Set(ByVal Value As Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property

        <Browsable(False)> Shadows Property ContextMenu() As ContextMenu
            Get
                ContextMenu = m_widget.ContextMenu
            End Get
            Set(ByVal Value As ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property Cursor() As Cursor
            Get
                Cursor = m_widget.Cursor
            End Get
            Set(ByVal Value As Cursor)
                ' The cursor comparison uses Equals on the control's current Cursor before
                ' anything is captured.
                If m_widget.Cursor.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "Cursor"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.Cursor = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Declared with Overloads rather than Shadows. The getter returns the real control's
        ''' collection, and assignments are ignored.
        ''' </summary>
        <Browsable(False)> Overloads Property DataBindings() As System.Windows.Forms.ControlBindingsCollection
            Get
                DataBindings = m_widget.DataBindings
            End Get
            Set(ByVal Value As System.Windows.Forms.ControlBindingsCollection)
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property DetectUrls() As Boolean
            Get
                DetectUrls = m_widget.DetectUrls
            End Get
            Set(ByVal Value As Boolean)
                If m_widget.DetectUrls.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "DetectUrls"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.DetectUrls = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property Dock() As DockStyle
            Get
                Dock = m_widget.Dock
            End Get
            Set(ByVal Value As DockStyle)
                ' Docking can move and resize the control, so the position and size names are
                ' captured along with Dock. All five pairs go into a single command, so one
                ' recorded edit also carries the old and new bounds.
                If m_widget.Dock.Equals(Value) Then Exit Property
                Dim m_propName(5) As String
                Dim m_oldPropValue(5) As String
                Dim m_newPropValue(5) As String
                m_propName(0) = "Dock"
                m_propName(1) = "PosX"
                m_propName(2) = "PosY"
                m_propName(3) = "SizeX"
                m_propName(4) = "SizeY"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widgetMgr.getDynamicPropertyValue(m_propName(1), Nothing, m_oldPropValue(1))
                m_widgetMgr.getDynamicPropertyValue(m_propName(2), Nothing, m_oldPropValue(2))
                m_widgetMgr.getDynamicPropertyValue(m_propName(3), Nothing, m_oldPropValue(3))
                m_widgetMgr.getDynamicPropertyValue(m_propName(4), Nothing, m_oldPropValue(4))
                m_widget.Dock = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_widgetMgr.getDynamicPropertyValue(m_propName(1), Nothing, m_newPropValue(1))
                m_widgetMgr.getDynamicPropertyValue(m_propName(2), Nothing, m_newPropValue(2))
                m_widgetMgr.getDynamicPropertyValue(m_propName(3), Nothing, m_newPropValue(3))
                m_widgetMgr.getDynamicPropertyValue(m_propName(4), Nothing, m_newPropValue(4))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 5)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property Enabled() As Boolean
            Get
                ' Enabled is read and written through isEnabledControl and setEnabledControlStr
                ' instead of m_widget.Enabled. The "TRUE"/"FALSE" texts are built here, and the
                ' new one is read back after the change, so it reflects what setEnabledControlStr
                ' actually left.
                Enabled = isEnabledControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If isEnabledControl(m_widget).Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "Enabled"
                If isEnabledControl(m_widget) Then
                    m_oldPropValue(0) = "TRUE"
                Else
                    m_oldPropValue(0) = "FALSE"
                End If
                setEnabledControlStr(m_widget, Value)
                If isEnabledControl(m_widget) Then
                    m_newPropValue(0) = "TRUE"
                Else
                    m_newPropValue(0) = "FALSE"
                End If
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property Font() As Font
            Get
                Font = m_widget.Font
            End Get
            Set(ByVal Value As Font)
                ' The grid font is the control's Font, separate from SelectionFont, which covers
                ' only the selected text.
                If m_widget.Font.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "Font"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.Font = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property ForeColor() As Color
            Get
                ForeColor = m_widget.ForeColor
            End Get
            Set(ByVal Value As Color)
                If m_widget.ForeColor.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "ForeColor"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.ForeColor = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(False)> Shadows Property HideSelection() As Boolean
            Get
                HideSelection = m_widget.HideSelection
            End Get
            Set(ByVal Value As Boolean)
                m_widget.HideSelection = Value
            End Set
        End Property

        <Browsable(False)> Shadows Property ImeMode() As System.Windows.Forms.ImeMode
            Get
                ImeMode = m_widget.ImeMode
            End Get
            Set(ByVal Value As ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property

        <Browsable(False)> Shadows Property Lines() As String()
            Get
                Lines = m_widget.Lines
            End Get
            Set(ByVal Value As String())
                m_widget.Lines = Value
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property Location() As Point
            Get
                Location = m_widget.Location
            End Get
            Set(ByVal Value As Point)
                ' A move records the PosX and PosY pair as one command, with a count of 2.
                If m_widget.Location.Equals(Value) Then Exit Property
                Dim m_propName(2) As String
                Dim m_oldPropValue(2) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "PosX"
                m_propName(1) = "PosY"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widgetMgr.getDynamicPropertyValue(m_propName(1), Nothing, m_oldPropValue(1))
                m_widget.Location = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_widgetMgr.getDynamicPropertyValue(m_propName(1), Nothing, m_newPropValue(1))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 2)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property MaxLength() As Integer
            Get
                MaxLength = m_widget.MaxLength
            End Get
            Set(ByVal Value As Integer)
                ' No clamping happens here; the grid's value goes to the control as given, and
                ' only the captured texts are recorded.
                If m_widget.MaxLength.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "MaxLength"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.MaxLength = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property Multiline() As Boolean
            Get
                Multiline = m_widget.Multiline
            End Get
            Set(ByVal Value As Boolean)
                If m_widget.Multiline.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "Multiline"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.Multiline = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' A name rejected by checkValidNewControlName leaves the control unchanged and records
        ''' nothing. The command gets the old and new names as its first two arguments, where the
        ''' other setters pass the unchanged name twice. The recorded values are taken from the
        ''' strings themselves, not read back through the manager.
        ''' </summary>
        <Browsable(True), Description("The unique name of the UI component"), AlwaysVisible(), Category("Design")> _
        Shadows Property Name() As String
            Get
                Name = m_widget.Name
            End Get
            Set(ByVal Value As String)
                If Not m_widget.Name.Equals(Value) Then
                    If Not checkValidNewControlName(Value, m_widget, m_form, True) Then
                        Exit Property
                    End If
                    Dim m_propName(1) As String
                    Dim m_oldPropValue(1) As String
                    Dim m_newPropValue(1) As String
                    m_propName(0) = "Name"
                    m_oldPropValue(0) = m_widget.Name
                    m_widget.Name = Value
                    m_newPropValue(0) = Value
                    m_form.addEditPropCommand(m_oldPropValue(0), m_newPropValue(0), m_propName, m_oldPropValue, m_newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property [ReadOnly]() As Boolean
            Get
                [ReadOnly] = m_widget.ReadOnly
            End Get
            Set(ByVal Value As Boolean)
                If m_widget.ReadOnly.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "ReadOnly"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.ReadOnly = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property RightMargin() As Integer
            Get
                RightMargin = m_widget.RightMargin
            End Get
            Set(ByVal Value As Integer)
                If m_widget.RightMargin.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "RightMargin"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.RightMargin = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(False)> Shadows Property RightToLeft() As RightToLeft
            Get
                RightToLeft = m_widget.RightToLeft
            End Get
            Set(ByVal Value As RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property

        ''' <summary>
        ''' ScrollBars texts are produced by getRichTextBoxScrollBarsName in the manager's getter
        ''' branch.
        ''' </summary>
        <Browsable(True), AlwaysVisible()> Shadows Property ScrollBars() As RichTextBoxScrollBars
            Get
                ScrollBars = m_widget.ScrollBars
            End Get
            Set(ByVal Value As RichTextBoxScrollBars)
                If m_widget.ScrollBars.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "ScrollBars"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.ScrollBars = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property SelectionFont() As System.Drawing.Font
            Get
                SelectionFont = m_widget.SelectionFont
            End Get
            Set(ByVal Value As System.Drawing.Font)
                ' The comparison uses the font currently applied to the selection, so the result
                ' depends on what text is selected when the grid edits it.
                If m_widget.SelectionFont.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "SelectionFont"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.SelectionFont = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property ShowSelectionMargin() As Boolean
            Get
                ShowSelectionMargin = m_widget.ShowSelectionMargin
            End Get
            Set(ByVal Value As Boolean)
                If m_widget.ShowSelectionMargin.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "ShowSelectionMargin"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.ShowSelectionMargin = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' A resize records the SizeX and SizeY pair as one command, with a count of 2.
        ''' </summary>
        <Browsable(True), AlwaysVisible()> Shadows Property Size() As Size
            Get
                Size = m_widget.Size
            End Get
            Set(ByVal Value As Size)
                If m_widget.Size.Equals(Value) Then Exit Property
                Dim m_propName(2) As String
                Dim m_oldPropValue(2) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "SizeX"
                m_propName(1) = "SizeY"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widgetMgr.getDynamicPropertyValue(m_propName(1), Nothing, m_oldPropValue(1))
                m_widget.Size = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_widgetMgr.getDynamicPropertyValue(m_propName(1), Nothing, m_newPropValue(1))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 2)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(True), AlwaysVisible()> Shadows Property TabIndex() As Integer
            Get
                TabIndex = m_widget.TabIndex
            End Get
            Set(ByVal Value As Integer)
                If m_widget.TabIndex.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "TabIndex"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.TabIndex = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        <Browsable(False)> Shadows Property TabStop() As Boolean
            Get
                TabStop = m_widget.TabStop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.TabStop = Value
            End Set
        End Property

        <Browsable(False)> Shadows Property Tag() As Object
            Get
                Tag = m_widget.Tag
            End Get
            Set(ByVal Value As Object)
                m_widget.Tag = Value
            End Set
        End Property

        ''' <summary>
        ''' Text follows the common pattern, with its texts supplied by the base class's
        ''' dynamic-property handling.
        ''' </summary>
        <Browsable(True), AlwaysVisible()> Shadows Property Text() As String
            Get
                Text = m_widget.Text
            End Get
            Set(ByVal Value As String)
                If m_widget.Text.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "Text"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.Text = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' ToolTip has no counterpart on RichTextBox: it is kept by the manager and read and
        ''' written only through the dynamic-property calls.
        ''' </summary>
        <Browsable(True), Description("The tool tip text that appears when the mouse hovers over the UI component"), AlwaysVisible(), Category("Behavior")> _
        Shadows Property ToolTip() As String
            Get
                Dim val As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, val)
                ToolTip = val
            End Get
            Set(ByVal Value As String)
                Dim oldval As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, oldval)
                ' StrComp treats Nothing as an empty string, so changing a missing tooltip to ""
                ' records nothing. The new value recorded is Value itself, not text read back
                ' afterwards.
                If StrComp(oldval, Value) <> 0 Then
                    Dim propName() As String
                    Dim oldProp() As String
                    Dim newProp() As String

                    ReDim propName(1)
                    ReDim oldProp(1)
                    ReDim newProp(1)

                    propName(0) = "ToolTip"
                    oldProp(0) = oldval
                    m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
                    newProp(0) = Value
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propName, oldProp, newProp, 1)

                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Visible mirrors Enabled: it goes through isVisibleControl and setVisibleControlStr, and
        ''' the recorded "TRUE"/"FALSE" texts are built here, the new one read back after the
        ''' change.
        ''' </summary>
        <Browsable(True), AlwaysVisible()> Shadows Property Visible() As Boolean
            Get
                Visible = isVisibleControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If isVisibleControl(m_widget).Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "Visible"
                If isVisibleControl(m_widget) Then
                    m_oldPropValue(0) = "TRUE"
                Else
                    m_oldPropValue(0) = "FALSE"
                End If
                setVisibleControlStr(m_widget, Value)
                If isVisibleControl(m_widget) Then
                    m_newPropValue(0) = "TRUE"
                Else
                    m_newPropValue(0) = "FALSE"
                End If
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' WordWrap follows the common pattern, with texts from the manager's getBoolName branch.
        ''' </summary>
        <Browsable(True), AlwaysVisible()> Shadows Property WordWrap() As Boolean
            Get
                WordWrap = m_widget.WordWrap
            End Get
            Set(ByVal Value As Boolean)
                If m_widget.WordWrap.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "WordWrap"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.WordWrap = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Unlike setDynamicPropertyValue, this setter applies no 1..63 clamp; the Single from the
        ''' grid goes straight to the control.
        ''' </summary>
        <Browsable(True), AlwaysVisible()> Shadows Property ZoomFactor() As Single
            Get
                ZoomFactor = m_widget.ZoomFactor
            End Get
            Set(ByVal Value As Single)
                If m_widget.ZoomFactor.Equals(Value) Then Exit Property
                Dim m_propName(1) As String
                Dim m_oldPropValue(1) As String
                Dim m_newPropValue(1) As String
                m_propName(0) = "ZoomFactor"
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_oldPropValue(0))
                m_widget.ZoomFactor = Value
                m_widgetMgr.getDynamicPropertyValue(m_propName(0), Nothing, m_newPropValue(0))
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, m_propName, m_oldPropValue, m_newPropValue, 1)
                m_form.Refresh()
            End Set
        End Property

    End Class
End Class
