Imports System.ComponentModel
Imports pdnetlayer
Imports obvafen.PD_WinTypeMgr
Imports obvafen.PD_WidgetMgr
Imports obvafen.PD_WinFormTools

''' <summary>
''' Property page for one design-time DataGrid. It keeps a list of named text entries that holds
''' only the settings that differ from the defaults. It has three directions of work: reading a grid
''' into that list (setControl, saveControlUI), applying the list back to the grid
''' (assignPropertiesToControl), and reading or writing one setting by name
''' (getDynamicPropertyValue, setDynamicPropertyValue). A nested wrapper is handed to the property
''' grid so that edits made there reach the grid and become undo commands on the form.
''' getDefPropValue, getDynamicPropertyValue and setDynamicPropertyValue each ask the base class
''' first and handle a grid name only when the base does not.
''' </summary>
Public Class PD_DataGridMgr

    ''' <summary>
    ''' These defaults are compared as text with the output of getColorName, getBorderStyleName and
    ''' the other name helpers in setControl and saveControlUI, and are parsed back in
    ''' assignPropertiesToControl. Each one must match exactly what those helpers return. Otherwise
    ''' a grid left at its default is still stored as a changed value.
    ''' </summary>
    Private Const DEF_FORE_COLOR As String = "WindowText"
    ''' <summary>
    ''' Returned by defBackColorName. It has the same text as DEF_ALTERNATINGBACKCOLOR, but the two
    ''' are separate constants, so either can change without touching the other.
    ''' </summary>
    Private Const DEF_BACK_COLOR As String = "Window"

    ''' <summary>
    ''' Compared with getBorderStyleName text in setControl and saveControlUI. When
    ''' assignPropertiesToControl finds no BorderStyle entry, it parses this with
    ''' getBorderStyleFromName.
    ''' </summary>
    Private Const DEF_BORDERSTYLE As String = "Fixed3D"

    ''' <summary>
    ''' The font defaults use the quoted family, size and style form that setControl compares
    ''' against getFontName. For example, a default written as "8.25" without "pt" would never
    ''' match, so CaptionFont would always be stored.
    ''' </summary>
    Private Const DEF_CAPTIONFONT As String = """Microsoft Sans Serif"", 8.25pt, Bold"
    ''' <summary>
    ''' Matched against getDataGridLineStyleName output and parsed back with
    ''' getDataGridLineStyleFromName. The text must be a name both helpers agree on, or a default
    ''' grid would be saved as changed.
    ''' </summary>
    Private Const DEF_GRIDLINESTYLE As String = "Solid"
    ''' <summary>
    ''' Has no style part, while DEF_CAPTIONFONT ends with Bold, so the two font defaults differ
    ''' only in style.
    ''' </summary>
    Private Const DEF_HEADERFONT As String = """Microsoft Sans Serif"", 8.25pt"

    ''' <summary>
    ''' Compared by name in setControl, and as a Color parsed by getColorFromName in saveControlUI
    ''' and assignPropertiesToControl.
    ''' </summary>
    Private Const DEF_ALTERNATINGBACKCOLOR As String = "Window"
    ''' <summary>
    ''' getDefPropValue also returns this for the legacy DataGridBackColor name, so the old and new
    ''' names share one default.
    ''' </summary>
    Private Const DEF_BACKGROUNDCOLOR As String = "AppWorkspace"
    ''' <summary>
    ''' Each color default here is parsed by getColorFromName when its entry is missing, and that
    ''' parse sits outside any Try. Each must therefore be a name the helper accepts.
    ''' </summary>
    Private Const DEF_CAPTIONBACKCOLOR As String = "ActiveCaption"
    Private Const DEF_CAPTIONFORECOLOR As String = "ActiveCaptionText"
    ''' <summary>
    ''' GridLineColor, HeaderBackColor and ParentRowsBackColor share the same text but use separate
    ''' constants, so each default can change on its own.
    ''' </summary>
    Private Const DEF_GRIDLINECOLOR As String = "Control"
    Private Const DEF_HEADERBACKCOLOR As String = "Control"
    Private Const DEF_HEADERFORECOLOR As String = "ControlText"
    Private Const DEF_LINKCOLOR As String = "HotTrack"
    Private Const DEF_PARENTROWSBACKCOLOR As String = "Control"
    Private Const DEF_PARENTROWSFORECOLOR As String = "WindowText"
    ''' <summary>
    ''' The selection pair has the same text as the caption pair. Each is still checked on its own
    ''' in setControl, assignPropertiesToControl and saveControlUI.
    ''' </summary>
    Private Const DEF_SELECTIONBACKCOLOR As String = "ActiveCaption"
    Private Const DEF_SELECTIONFORECOLOR As String = "ActiveCaptionText"

    ''' <summary>
    ''' Matched with getDataGridParentRowsLabelStyleName and parsed with
    ''' getDataGridParentRowsLabelStyleFromName when the entry is missing.
    ''' </summary>
    Private Const DEF_PARENTROWSLABELSTYLE As String = "Both"

    ''' <summary>
    ''' The integer defaults are compared as numbers, not text. getDefPropValue returns them as
    ''' text, so 75 becomes "75".
    ''' </summary>
    Private Const DEF_PREFERREDCOLUMNWIDTH As Integer = 75
    ''' <summary>
    ''' Compared as an Integer with the grid's PreferredRowHeight. A grid at 16 has no
    ''' PreferredRowHeight entry after setControl or saveControlUI.
    ''' </summary>
    Private Const DEF_PREFERREDROWHEIGHT As Integer = 16
    ''' <summary>
    ''' Used for RowHeaderWidth in the same way. For example, a width of 35 drops the entry, and 40
    ''' is stored as "40".
    ''' </summary>
    Private Const DEF_ROWHEADERWIDTH As Integer = 35

    '***********************************************************
    '*** Wrapper to help with propertyGrid update processing
    '***********************************************************
    Private Class PD_PropEditWrapper
        Inherits System.Windows.Forms.DataGrid
        ''' <summary>
        ''' The property grid edits this wrapper, not the grid itself. The wrapper inherits DataGrid
        ''' so the grid lists DataGrid's properties, and it shadows each one to forward it to
        ''' m_widget. Browsable(False) hides the properties this page does not edit.
        ''' </summary>
        Private m_widget As System.Windows.Forms.DataGrid = Nothing
        ''' <summary>
        ''' The form whose undo list receives each recorded command and which is repainted after
        ''' every recorded edit.
        ''' </summary>
        Private m_form As PD_WinForm = Nothing
        ''' <summary>
        ''' The manager that turns property values into their stored text through
        ''' getDynamicPropertyValue and holds ToolTip. setControl passes the page itself, so the
        ''' reads go through this file's overrides, which look at the manager's bound control rather
        ''' than m_widget.
        ''' </summary>
        Private m_widgetMgr As PD_WidgetMgr = Nothing

        '*** Constructor
        Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As System.Windows.Forms.DataGrid)
            ' If any argument is Nothing, all three fields stay Nothing, and every property below
            ' dereferences m_widget. All three arguments are therefore required.
            If IsNothing(form) Then Return
            If IsNothing(widgetMgr) Then Return
            If IsNothing(widget) Then Return
            ' The fields are assigned only after all three checks pass. Either all three are set
            ' or none is, never a mix.
            m_form = form
            m_widgetMgr = widgetMgr
            m_widget = widget
            ' Me.ReadOnly resolves to the shadowed ReadOnly below, which forwards to m_widget. The
            ' value equals m_widget.ReadOnly, so that setter sees no change and records no
            ' command.
            Me.ReadOnly = m_widget.ReadOnly
        End Sub

        '--------------------------------------------------------
        '--- SYSTEM.WINDOW.FORMS.CONTROL FUNCTIONS
        '--------------------------------------------------------

        <Browsable(False)> _
        Public Overloads Property AccessibleDescription() As String
            Get
                ' Hidden properties pass straight through to m_widget and record nothing for undo.
                Return m_widget.AccessibleDescription
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleDescription = Value
            End Set
        End Property

        ''' <summary>
        ''' Overloads with the same signature as the base property hides it the way Shadows does.
        ''' Code that goes through the wrapper's type reaches this version.
        ''' </summary>
        <Browsable(False)> _
        Public Overloads Property AccessibleName() As String
            Get
                Return m_widget.AccessibleName
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleName = Value
            End Set
        End Property

        ''' <summary>
        ''' Declared as String while the grid's AccessibleRole is an enumeration. Both the getter
        ''' and the setter rely on VB's implicit conversion between the two.
        ''' </summary>
        <Browsable(False)> _
        Public Shadows Property AccessibleRole() As String
            Get
                Return m_widget.AccessibleRole
            End Get
            Set(ByVal Value As String)
                m_widget.AccessibleRole = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Overloads Property AllowDrop() As Boolean
            Get
                Return m_widget.AllowDrop
            End Get
            Set(ByVal Value As Boolean)
                m_widget.AllowDrop = Value
            End Set
        End Property

        ''' <summary>
        ''' Properties marked Browsable(True) and AlwaysVisible are the ones the page shows. Each
        ''' records an undoable command when it actually changes.
        ''' </summary>
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property AllowNavigation() As Boolean
            Get
                ' The getter reads m_widget live, so the page shows the grid's value at the moment
                ' it asks, not a copy taken when the wrapper was built.
                Return m_widget.AllowNavigation
            End Get
            Set(ByVal Value As Boolean)
                ' The equality guard keeps a no-op edit out of the undo list. The old and new
                ' values are read through the manager before and after the assignment. That way
                ' the command stores the text form the manager saves and parses, and the new value
                ' is whatever the control accepted, not the raw argument.
                If Not m_widget.AllowNavigation.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    ' VB arrays declared with upper bound 1 have two slots. Only slot 0 is filled,
                    ' and the count of 1 passed below tells the command how many entries to use.
                    myProperty(0) = "AllowNavigation"
                    ' This read must come before the assignment. Done afterwards, it would return
                    ' the new text, and the command's old and new values would be identical.
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    ' The write goes to m_widget. These setters never change the wrapper's own
                    ' inherited DataGrid state.
                    m_widget.AllowNavigation = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    ' Both name arguments are the current name because this edit does not rename
                    ' the widget. Name below is the one setter that passes two different names.
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    ' Repaints the form so the designer shows the change at once.
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property AllowSorting() As Boolean
            Get
                Return m_widget.AllowSorting
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.AllowSorting.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "AllowSorting"
                    ' Unless the base class claims the name, getDynamicPropertyValue below answers
                    ' AllowSorting with getBoolName of the grid's current flag.
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.AllowSorting = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property AlternatingBackColor() As System.Drawing.Color
            Get
                Return m_widget.AlternatingBackColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                ' Color.Equals also compares whether a color is a named known color. A color with
                ' the same ARGB as the current one but created another way therefore counts as a
                ' change and is recorded.
                If Not m_widget.AlternatingBackColor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "AlternatingBackColor"
                    ' Unless the base claims it, the recorded text is getColorName of the grid's
                    ' color, the same text setControl and saveControlUI store for a changed color.
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.AlternatingBackColor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Overloads Property Anchor() As System.Windows.Forms.AnchorStyles
            Get
                Return m_widget.Anchor
            End Get
            Set(ByVal Value As System.Windows.Forms.AnchorStyles)
                m_widget.Anchor = Value
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property BackColor() As System.Drawing.Color
            Get
                Return m_widget.BackColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.BackColor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "BackColor"
                    ' BackColor has no branch in this file's getDynamicPropertyValue, so this text
                    ' comes from the base lookup. If the base does not know the name, the override
                    ' sets the text to the empty string.
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.BackColor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Description("The unique name of the UI component")> _
        <Category("Appearance")> _
        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property BackgroundColor() As System.Drawing.Color
            Get
                Return m_widget.BackgroundColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.BackgroundColor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    ' Recorded under BackgroundColor, never under the legacy DataGridBackColor
                    ' name, which has no read branch.
                    myProperty(0) = "BackgroundColor"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.BackgroundColor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property BackgroundImage() As System.Drawing.Image
            Get
                Return m_widget.BackgroundImage
            End Get
            Set(ByVal Value As System.Drawing.Image)
                ' Images are compared by reference, so a different Image object with identical
                ' pixels still records a command.
                If Not m_widget.BackgroundImage Is Value Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "BackgroundImage"
                    ' BackgroundImage has no branch in this file's getDynamicPropertyValue, so the
                    ' old text comes from the base lookup. The new text is built below from the
                    ' image depository handle instead of a second lookup.
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.BackgroundImage = Value
                    ' The undo record holds the image's handle in the form's image depository, not
                    ' the image itself. An image not yet stored there, signalled by a handle below
                    ' 0, is added first, so the recorded handle refers to a stored image.
                    Dim newImageHandle As Integer = m_form.getImageHandleFromImageDepository(Value)
                    If (newImageHandle < 0) Then
                        newImageHandle = m_form.addImageToImageDepository(Value)
                    End If
                    ' The handle is recorded as decimal text; for example, handle 3 is recorded as
                    ' "3".
                    newPropValue(0) = CStr(strToInt(CStr(newImageHandle)))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property BorderStyle() As System.Windows.Forms.BorderStyle
            Get
                Return m_widget.BorderStyle
            End Get
            Set(ByVal Value As System.Windows.Forms.BorderStyle)
                ' The enum guard compares the boxed values, so picking the current border style
                ' again records nothing.
                If Not m_widget.BorderStyle.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "BorderStyle"
                    ' Unless the base claims the name, this reads getBorderStyleName text, the
                    ' form setDynamicPropertyValue parses with getBorderStyleFromName.
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.BorderStyle = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property CaptionBackColor() As System.Drawing.Color
            Get
                Return m_widget.CaptionBackColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.CaptionBackColor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "CaptionBackColor"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.CaptionBackColor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property CaptionFont() As System.Drawing.Font
            Get
                Return m_widget.CaptionFont
            End Get
            Set(ByVal Value As System.Drawing.Font)
                ' Font.Equals compares family, size, style and unit. A new Font object with the
                ' same settings therefore counts as unchanged.
                If Not m_widget.CaptionFont.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "CaptionFont"
                    ' The text form is getFontName output, the same quoted family, size and style
                    ' format as the font defaults at the top of the class.
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.CaptionFont = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property CaptionForeColor() As System.Drawing.Color
            Get
                Return m_widget.CaptionForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.CaptionForeColor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "CaptionForeColor"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.CaptionForeColor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property CaptionText() As String
            Get
                Return m_widget.CaptionText
            End Get
            Set(ByVal Value As String)
                ' String.Equals with a Nothing argument returns False, so assigning Nothing counts
                ' as a change and is recorded.
                If Not m_widget.CaptionText.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "CaptionText"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.CaptionText = Value
                    ' Read back through the manager after assignment. CaptionText is the one value
                    ' that getDynamicPropertyValue returns unconverted, so the record holds the
                    ' grid's caption exactly.
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property CaptionVisible() As Boolean
            Get
                Return m_widget.CaptionVisible
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.CaptionVisible.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "CaptionVisible"
                    ' A Boolean change records two getBoolName texts, unless the base class
                    ' handles CaptionVisible first.
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.CaptionVisible = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Overloads Property CausesValidation() As Boolean
            Get
                Return m_widget.CausesValidation
            End Get
            Set(ByVal Value As Boolean)
                m_widget.CausesValidation = Value
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property ColumnHeadersVisible() As Boolean
            Get
                Return m_widget.ColumnHeadersVisible
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.ColumnHeadersVisible.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "ColumnHeadersVisible"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.ColumnHeadersVisible = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property ContextMenu() As System.Windows.Forms.ContextMenu
            Get
                Return m_widget.ContextMenu
            End Get
            Set(ByVal Value As System.Windows.Forms.ContextMenu)
                m_widget.ContextMenu = Value
            End Set
        End Property

        <Browsable(True)> _
        <AlwaysVisible()> _
        Public Shadows Property Cursor() As System.Windows.Forms.Cursor
            Get
                Return m_widget.Cursor
            End Get
            Set(ByVal Value As System.Windows.Forms.Cursor)
                If Not m_widget.Cursor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    ' Cursor has no branch in this file's getDynamicPropertyValue, so both
                    ' recorded texts depend on the base lookup.
                    myProperty(0) = "Cursor"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.Cursor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' The setter discards its argument. Only the getter does anything.
        ''' </summary>
        <Browsable(False)> _
        Public Shadows Property DataBindings() As System.Windows.Forms.ControlBindingsCollection
            Get
                Return m_widget.DataBindings
            End Get
            Set(ByVal Value As System.Windows.Forms.ControlBindingsCollection)
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property DataMember() As String
            Get
                Return m_widget.DataMember
            End Get
            Set(ByVal Value As String)
                m_widget.DataMember = Value
            End Set
        End Property

        ''' <summary>
        ''' DataSource is hidden from the page. The only other place in this file that changes it is
        ''' the Disconnect action in setDynamicPropertyValue, which sets it to Nothing.
        ''' </summary>
        <Browsable(False)> _
        Public Shadows Property DataSource() As Object
            Get
                Return m_widget.DataSource
            End Get
            Set(ByVal Value As Object)
                m_widget.DataSource = Value
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property Dock() As System.Windows.Forms.DockStyle
            Get
                Return m_widget.Dock
            End Get
            Set(ByVal Value As System.Windows.Forms.DockStyle)
                ' Changing Dock can move and resize the grid, so PosX, PosY, SizeX and SizeY are
                ' captured with Dock. One command then restores all five together.
                If Not m_widget.Dock.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(5) As String
                    Dim oldPropValue(5) As String
                    Dim newPropValue(5) As String
                    myProperty(0) = "Dock"
                    myProperty(1) = "PosX"
                    myProperty(2) = "PosY"
                    myProperty(3) = "SizeX"
                    myProperty(4) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widgetMgr.getDynamicPropertyValue(myProperty(1), Nothing, oldPropValue(1))
                    m_widgetMgr.getDynamicPropertyValue(myProperty(2), Nothing, oldPropValue(2))
                    m_widgetMgr.getDynamicPropertyValue(myProperty(3), Nothing, oldPropValue(3))
                    m_widgetMgr.getDynamicPropertyValue(myProperty(4), Nothing, oldPropValue(4))
                    ' The grid may move or resize here, between the two rounds of reads. For
                    ' example, docking a 200 by 100 grid to fill its parent records the old bounds
                    ' first and the filled bounds after.
                    m_widget.Dock = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_widgetMgr.getDynamicPropertyValue(myProperty(1), Nothing, newPropValue(1))
                    m_widgetMgr.getDynamicPropertyValue(myProperty(2), Nothing, newPropValue(2))
                    m_widgetMgr.getDynamicPropertyValue(myProperty(3), Nothing, newPropValue(3))
                    m_widgetMgr.getDynamicPropertyValue(myProperty(4), Nothing, newPropValue(4))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 5)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property Enabled() As Boolean
            Get
                ' setControl and saveControlUI always set the design-time control's Enabled to
                ' True. This property reads and writes through isEnabledControl and
                ' setEnabledControlStr instead of m_widget.Enabled.
                Return isEnabledControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                If Not isEnabledControl(m_widget).Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "Enabled"
                    ' The old value is recorded as the literal "TRUE" or "FALSE", the same text
                    ' getDefPropValue uses for Boolean defaults.
                    If isEnabledControl(m_widget) Then
                        oldPropValue(0) = "TRUE"
                    Else
                        oldPropValue(0) = "FALSE"
                    End If
                    ' Unlike most setters, this one does not use the manager's
                    ' getDynamicPropertyValue. Both texts are built from isEnabledControl.
                    setEnabledControlStr(m_widget, Value)
                    ' The new value is read back after setEnabledControlStr, so the record
                    ' reflects what the helper stored.
                    If isEnabledControl(m_widget) Then
                        newPropValue(0) = "TRUE"
                    Else
                        newPropValue(0) = "FALSE"
                    End If
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property FlatMode() As Boolean
            Get
                Return m_widget.FlatMode
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.FlatMode.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "FlatMode"
                    ' Unless the base claims it, the recorded text is getBoolName of FlatMode.
                    ' saveControlUI writes the literal "TRUE" for a set flag instead.
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.FlatMode = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property Font() As System.Drawing.Font
            Get
                Return m_widget.Font
            End Get
            Set(ByVal Value As System.Drawing.Font)
                If Not m_widget.Font.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    ' Font has no branch in this file's getDynamicPropertyValue. Its recorded
                    ' texts come from the base lookup, or are empty if the base does not know the
                    ' name.
                    myProperty(0) = "Font"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.Font = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property ForeColor() As System.Drawing.Color
            Get
                Return m_widget.ForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.ForeColor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    ' ForeColor is resolved by the base lookup as well, since this file only
                    ' handles grid-specific names.
                    myProperty(0) = "ForeColor"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.ForeColor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property GridLineColor() As System.Drawing.Color
            Get
                Return m_widget.GridLineColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.GridLineColor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "GridLineColor"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.GridLineColor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property GridLineStyle() As System.Windows.Forms.DataGridLineStyle
            Get
                Return m_widget.GridLineStyle
            End Get
            Set(ByVal Value As System.Windows.Forms.DataGridLineStyle)
                ' Like BorderStyle, the guard compares enum values. A repeated choice records no
                ' command.
                If Not m_widget.GridLineStyle.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    ' Recorded as getDataGridLineStyleName text, the form setDynamicPropertyValue
                    ' parses back with getDataGridLineStyleFromName.
                    myProperty(0) = "GridLineStyle"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.GridLineStyle = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property HeaderBackColor() As System.Drawing.Color
            Get
                Return m_widget.HeaderBackColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.HeaderBackColor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "HeaderBackColor"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.HeaderBackColor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property HeaderFont() As System.Drawing.Font
            Get
                Return m_widget.HeaderFont
            End Get
            Set(ByVal Value As System.Drawing.Font)
                If Not m_widget.HeaderFont.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "HeaderFont"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.HeaderFont = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property HeaderForeColor() As System.Drawing.Color
            Get
                Return m_widget.HeaderForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.HeaderForeColor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "HeaderForeColor"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.HeaderForeColor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property ImeMode() As System.Windows.Forms.ImeMode
            Get
                Return m_widget.ImeMode
            End Get
            Set(ByVal Value As System.Windows.Forms.ImeMode)
                m_widget.ImeMode = Value
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property LinkColor() As System.Drawing.Color
            Get
                Return m_widget.LinkColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.LinkColor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    ' Recorded as getColorName text, unless the base lookup claims LinkColor
                    ' first.
                    myProperty(0) = "LinkColor"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.LinkColor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property Location() As System.Drawing.Point
            Get
                Return m_widget.Location
            End Get
            Set(ByVal Value As System.Drawing.Point)
                ' Point equality compares X and Y, so moving the grid back to where it already is
                ' records nothing.
                If Not m_widget.Location.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(2) As String
                    Dim oldPropValue(2) As String
                    Dim newPropValue(1) As String
                    ' Recorded under PosX and PosY, the same names the Dock setter uses, not under
                    ' Location. For example, a move from (10, 20) to (30, 20) records both
                    ' coordinates even though only X changed.
                    myProperty(0) = "PosX"
                    myProperty(1) = "PosY"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widgetMgr.getDynamicPropertyValue(myProperty(1), Nothing, oldPropValue(1))
                    m_widget.Location = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_widgetMgr.getDynamicPropertyValue(myProperty(1), Nothing, newPropValue(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 2)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Category("Design")> _
        <AlwaysVisible()> _
        <Description("The unique name of the UI component")> _
        <Browsable(True)> _
        Public Overloads Property Name() As String
            Get
                Return m_widget.Name
            End Get
            Set(ByVal Value As String)
                ' The comparison is case-sensitive. Renaming grid1 to Grid1 passes this guard and
                ' goes on to checkValidNewControlName.
                If Not m_widget.Name.Equals(Value) Then
                    ' A name refused by checkValidNewControlName leaves the widget unchanged and
                    ' records nothing.
                    If Not checkValidNewControlName(Value, m_widget, m_form, True) Then Return
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "Name"
                    ' The names are taken directly from the widget and the argument, not through
                    ' getDynamicPropertyValue.
                    oldPropValue(0) = m_widget.Name
                    m_widget.Name = Value
                    newPropValue(0) = Value
                    ' Unlike the other setters, the first two arguments here are the name before
                    ' and after the change.
                    m_form.addEditPropCommand(oldPropValue(0), newPropValue(0), myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property ParentRowsBackColor() As System.Drawing.Color
            Get
                Return m_widget.ParentRowsBackColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.ParentRowsBackColor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "ParentRowsBackColor"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.ParentRowsBackColor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property ParentRowsForeColor() As System.Drawing.Color
            Get
                Return m_widget.ParentRowsForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.ParentRowsForeColor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "ParentRowsForeColor"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.ParentRowsForeColor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property ParentRowsLabelStyle() As System.Windows.Forms.DataGridParentRowsLabelStyle
            Get
                Return m_widget.ParentRowsLabelStyle
            End Get
            Set(ByVal Value As System.Windows.Forms.DataGridParentRowsLabelStyle)
                ' The enum guard means choosing the current label style again leaves the undo list
                ' untouched.
                If Not m_widget.ParentRowsLabelStyle.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    ' Unless the base claims it, the recorded text is
                    ' getDataGridParentRowsLabelStyleName output, the same text setControl
                    ' compares against DEF_PARENTROWSLABELSTYLE.
                    myProperty(0) = "ParentRowsLabelStyle"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.ParentRowsLabelStyle = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property ParentRowsVisible() As Boolean
            Get
                Return m_widget.ParentRowsVisible
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.ParentRowsVisible.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "ParentRowsVisible"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.ParentRowsVisible = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property PreferredColumnWidth() As Integer
            Get
                Return m_widget.PreferredColumnWidth
            End Get
            Set(ByVal Value As Integer)
                If Not m_widget.PreferredColumnWidth.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "PreferredColumnWidth"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    ' The value goes to the grid unchanged. The clamp at 0 used in
                    ' setDynamicPropertyValue and assignPropertiesToControl is not applied on this
                    ' path.
                    m_widget.PreferredColumnWidth = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property PreferredRowHeight() As Integer
            Get
                Return m_widget.PreferredRowHeight
            End Get
            Set(ByVal Value As Integer)
                If Not m_widget.PreferredRowHeight.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "PreferredRowHeight"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    ' Direct assignment as above. The recorded text is CStr of the height, so 20
                    ' is recorded as "20".
                    m_widget.PreferredRowHeight = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property [ReadOnly]() As Boolean
            Get
                Return m_widget.ReadOnly
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.ReadOnly.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "ReadOnly"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.ReadOnly = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Shadows Property RightToLeft() As System.Windows.Forms.RightToLeft
            Get
                Return m_widget.RightToLeft
            End Get
            Set(ByVal Value As System.Windows.Forms.RightToLeft)
                m_widget.RightToLeft = Value
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property RowHeadersVisible() As Boolean
            Get
                Return m_widget.RowHeadersVisible
            End Get
            Set(ByVal Value As Boolean)
                If Not m_widget.RowHeadersVisible.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "RowHeadersVisible"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.RowHeadersVisible = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property RowHeaderWidth() As Integer
            Get
                Return m_widget.RowHeaderWidth
            End Get
            Set(ByVal Value As Integer)
                If Not m_widget.RowHeaderWidth.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "RowHeaderWidth"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    ' As with PreferredColumnWidth, no clamp is applied before the grid receives
                    ' the value.
                    m_widget.RowHeaderWidth = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property SelectionBackColor() As System.Drawing.Color
            Get
                Return m_widget.SelectionBackColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.SelectionBackColor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "SelectionBackColor"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    ' Recorded as getColorName text, unless the base lookup handles
                    ' SelectionBackColor.
                    m_widget.SelectionBackColor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property SelectionForeColor() As System.Drawing.Color
            Get
                Return m_widget.SelectionForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                If Not m_widget.SelectionForeColor.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "SelectionForeColor"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.SelectionForeColor = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property Size() As System.Drawing.Size
            Get
                Return m_widget.Size
            End Get
            Set(ByVal Value As System.Drawing.Size)
                ' Size equality compares width and height. The command records SizeX and SizeY
                ' with a count of 2, as Location does with PosX and PosY.
                If Not m_widget.Size.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(2) As String
                    Dim oldPropValue(2) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "SizeX"
                    myProperty(1) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widgetMgr.getDynamicPropertyValue(myProperty(1), Nothing, oldPropValue(1))
                    ' For example, resizing from 200 by 100 to 250 by 100 records both SizeX and
                    ' SizeY, although only the width changed.
                    m_widget.Size = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_widgetMgr.getDynamicPropertyValue(myProperty(1), Nothing, newPropValue(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 2)
                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' As with DataBindings, the setter discards its argument.
        ''' </summary>
        <Browsable(False)> _
        Public Shadows Property TableStyles() As System.Windows.Forms.GridTableStylesCollection
            Get
                Return m_widget.TableStyles
            End Get
            Set(ByVal Value As System.Windows.Forms.GridTableStylesCollection)
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property TabIndex() As Integer
            Get
                Return m_widget.TabIndex
            End Get
            Set(ByVal Value As Integer)
                If Not m_widget.TabIndex.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    ' TabIndex has no branch in this file's getDynamicPropertyValue. Its recorded
                    ' texts depend on the base lookup.
                    myProperty(0) = "TabIndex"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.TabIndex = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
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
                ' The same String.Equals guard as CaptionText, so a Nothing value counts as a
                ' change.
                If Not m_widget.Text.Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "Text"
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, oldPropValue(0))
                    m_widget.Text = Value
                    m_widgetMgr.getDynamicPropertyValue(myProperty(0), Nothing, newPropValue(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Declared without Shadows or Overloads because DataGrid has no ToolTip member to hide.
        ''' </summary>
        <Browsable(True)> _
        <Category("Behavior")> _
        <AlwaysVisible()> _
        <Description("The tool tip text that appears when the mouse hovers over the UI component")> _
        Public Property ToolTip() As String
            Get
                ' ToolTip is not a DataGrid property. It exists only among the manager's dynamic
                ' properties and is read and written by name.
                Dim myPropValue As String
                ' If neither the base nor this file knows ToolTip, the override sets the text to
                ' the empty string. The getter then shows an empty tool tip rather than Nothing.
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, myPropValue)
                Return myPropValue
            End Get
            Set(ByVal Value As String)
                Dim myPropValue As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, myPropValue)
                ' The guard compares against the stored text, not the widget, so the guard and the
                ' recorded old value come from the same source.
                If myPropValue <> Value Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    ' The <> test above uses VB string comparison, where Nothing equals the empty
                    ' string. Clearing an already empty tool tip therefore records nothing.
                    myProperty(0) = "ToolTip"
                    oldPropValue(0) = myPropValue
                    ' The new value is recorded as given; it is not read back after the write.
                    m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, Value)
                    newPropValue(0) = Value
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

        <AlwaysVisible()> _
        <Browsable(True)> _
        Public Shadows Property Visible() As Boolean
            Get
                ' As with Enabled, the design-time control is forced visible elsewhere, so this
                ' reads through isVisibleControl rather than m_widget.Visible.
                Return isVisibleControl(m_widget)
            End Get
            Set(ByVal Value As Boolean)
                ' As with Enabled, the guard compares against the stored flag from
                ' isVisibleControl.
                If Not isVisibleControl(m_widget).Equals(Value) Then
                    '**** DECLARE PROPERTY VARIABLES
                    Dim myProperty(1) As String
                    Dim oldPropValue(1) As String
                    Dim newPropValue(1) As String
                    myProperty(0) = "Visible"
                    ' The old text is captured before setVisibleControlStr runs, in the same order
                    ' the Enabled setter uses.
                    If isVisibleControl(m_widget) Then
                        oldPropValue(0) = "TRUE"
                    Else
                        oldPropValue(0) = "FALSE"
                    End If
                    setVisibleControlStr(m_widget, Value)
                    ' The new value is read back after setVisibleControlStr and recorded as "TRUE"
                    ' or "FALSE".
                    If isVisibleControl(m_widget) Then
                        newPropValue(0) = "TRUE"
                    Else
                        newPropValue(0) = "FALSE"
                    End If
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, myProperty, oldPropValue, newPropValue, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property

    End Class

    ''' <summary>
    ''' m_propertyGrid comes from the base class. It is labelled and added to this page's controls
    ''' only after InitializeComponent has sized the form.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MyBase.m_propertyGrid.Text = "DataGrid Property Page"
        Me.Controls.Add(MyBase.m_propertyGrid)
    End Sub

    '==============================================
    '====  Generic Control Utilities
    '==============================================
    Private Sub getBrowserColor(ByVal tb As System.Windows.Forms.TextBox)
        ' Opens a color dialog seeded from the text box's current color name. The chosen color's
        ' name is written back only on OK; Cancel leaves the text unchanged.
        If IsNothing(tb) Then Return
        Dim browser As System.Windows.Forms.ColorDialog = New System.Windows.Forms.ColorDialog
        If IsNothing(browser) Then Return
        ' The dialog opens on the color named in the box. What getColorFromName returns for text
        ' it cannot parse decides the starting color.
        browser.Color = getColorFromName(tb.Text)
        Dim response As System.Windows.Forms.DialogResult = browser.ShowDialog
        If (response = System.Windows.Forms.DialogResult.OK) Then
            ' The box receives the color's name, not a Color, so it keeps the same text form the
            ' entries use.
            tb.Text = getColorName(browser.Color)
        End If
    End Sub

    '===============================================================================
    '=== REDIRECTION TO CATCH EVENTS 
    '=== TO ENSURE PROPERTY GRID IS UPDATED
    '===============================================================================

    Protected Overloads Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The property grid is told it is closing before the close handler runs. The handler is
        ' optional and skipped when none is set.
        m_propertyGrid.gridClosing()
        If Not IsNothing(m_ppgCloseEventHandler) Then m_ppgCloseEventHandler.Invoke()
        Return
    End Sub

    ''' <summary>
    ''' The base class takes its foreground and background defaults from these overrides.
    ''' </summary>
    Protected Overrides Function defForeColorName() As String
        Return DEF_FORE_COLOR
    End Function

    Protected Overrides Function defBackColorName() As String
        Return DEF_BACK_COLOR
    End Function

    ''' <summary>
    ''' Defaults known to the base class take priority. Only names the base does not know fall
    ''' through to the grid defaults below.
    ''' </summary>
    Overrides Public Function getDefPropValue(ByVal name As String) As String
        ' Only Nothing from the base counts as not found. An empty string from the base is
        ' returned as is and ends the search here.
        Dim currPropValue As String = MyBase.getDefPropValue(name)
        If Not IsNothing(currPropValue) Then Return currPropValue
        '*** NOW LOOK FOR IMPLICIT PROPERTIES
        If name = "AllowNavigation" Then Return "TRUE"
        If name = "AllowSorting" Then Return "TRUE"
        ' Color, font and style defaults return the same constants setControl compares against. A
        ' value reported here is therefore exactly what setControl treats as unchanged.
        If name = "AlternatingBackColor" Then Return DEF_ALTERNATINGBACKCOLOR
        If name = "BackgroundColor" Then Return DEF_BACKGROUNDCOLOR
        If name = "BorderStyle" Then Return DEF_BORDERSTYLE
        If name = "CaptionBackColor" Then Return DEF_CAPTIONBACKCOLOR
        If name = "CaptionFont" Then Return DEF_CAPTIONFONT
        If name = "CaptionForeColor" Then Return DEF_CAPTIONFORECOLOR
        ' CaptionText's default is the empty string. Unknown names also return the empty string
        ' below, so the two cases cannot be told apart by value.
        If name = "CaptionText" Then Return ""
        If name = "CaptionVisible" Then Return "TRUE"
        If name = "ColumnHeadersVisible" Then Return "TRUE"
        If name = "FlatMode" Then Return "FALSE"
        If name = "GridLineColor" Then Return DEF_GRIDLINECOLOR
        If name = "GridLineStyle" Then Return DEF_GRIDLINESTYLE
        If name = "HeaderBackColor" Then Return DEF_HEADERBACKCOLOR
        If name = "HeaderFont" Then Return DEF_HEADERFONT
        If name = "HeaderForeColor" Then Return DEF_HEADERFORECOLOR
        If name = "LinkColor" Then Return DEF_LINKCOLOR
        If name = "ParentRowsBackColor" Then Return DEF_PARENTROWSBACKCOLOR
        If name = "ParentRowsForeColor" Then Return DEF_PARENTROWSFORECOLOR
        If name = "ParentRowsLabelStyle" Then Return DEF_PARENTROWSLABELSTYLE
        If name = "ParentRowsVisible" Then Return "TRUE"
        If name = "PreferredColumnWidth" Then Return CStr(DEF_PREFERREDCOLUMNWIDTH)
        If name = "PreferredRowHeight" Then Return CStr(DEF_PREFERREDROWHEIGHT)
        If name = "ReadOnly" Then Return "FALSE"
        If name = "RowHeadersVisible" Then Return "TRUE"
        If name = "RowHeaderWidth" Then Return CStr(DEF_ROWHEADERWIDTH)
        If name = "SelectionBackColor" Then Return DEF_SELECTIONBACKCOLOR
        If name = "SelectionForeColor" Then Return DEF_SELECTIONFORECOLOR
        ' DataGridBackColor is the older name for BackgroundColor and shares its default.
        If name = "DataGridBackColor" Then Return DEF_BACKGROUNDCOLOR
        '*** NOW INDICATE WE DIDN"T FIND A MATCHING PROPERTY
        Return ""
    End Function

    '*******************************************************************************
    '**** PROPERTY PAGE SET CONTROL
    '*******************************************************************************
    Overrides Public Sub setControl(ByVal ctrl As System.Windows.Forms.Control, ByVal assignToUI As Boolean)

        '*** HANDLE THE NOTHING CONTROL
        If Not IsNothing(ctrl) Then
            ' The exact runtime type name is compared, so only a plain DataGrid passes. A class
            ' derived from DataGrid has a different name and is rejected with a message, leaving
            ' everything unchanged. A Nothing ctrl skips this check and clears the page below.
            Dim ctrlType As String = ctrl.GetType.Name.ToString
            If ctrlType <> "DataGrid" Then
                MessageBox.Show("Internal Error: Control not a DataGrid", "Internal Error")
                Return
            End If
        End If
        '*** NOW CALL PARENT OBJECT
        MyBase.setControl(ctrl, assignToUI)
        ' CType on Nothing yields Nothing, which the branches below treat as no grid.
        Dim myControl As System.Windows.Forms.DataGrid = CType(ctrl, System.Windows.Forms.DataGrid)
        '*** SETUP THE WIDGET PROXY (IF NEEDED)
        If Not IsNothing(myControl) Then
            ' A new wrapper is built for each assignment, so the property grid edits this grid and
            ' its changes go to this form's undo list.
            Me.m_propertyGrid.setWidget(MyBase.m_form, myControl, New PD_PropEditWrapper(MyBase.m_form, Me, myControl), Me)
        End If
        '*** TEST FOR NOTHING
        If IsNothing(myControl) Then
            '**** USE DEFAULTS
            Me.removeProperty("AllowNavigation")
            ' With no grid, every DataGrid entry, AllowNavigation included, is removed, so each
            ' setting falls back to its default.
            Me.removeProperty("AllowSorting")
            Me.removeProperty("AlternatingBackColor")
            Me.removeProperty("BackgroundColor")
            Me.removeProperty("BorderStyle")
            Me.removeProperty("CaptionBackColor")
            Me.removeProperty("CaptionFont")
            Me.removeProperty("CaptionForeColor")
            Me.removeProperty("CaptionText")
            Me.removeProperty("CaptionVisible")
            Me.removeProperty("ColumnHeadersVisible")
            Me.removeProperty("FlatMode")
            Me.removeProperty("GridLineColor")
            Me.removeProperty("GridLineStyle")
            Me.removeProperty("HeaderBackColor")
            Me.removeProperty("HeaderFont")
            Me.removeProperty("HeaderForeColor")
            Me.removeProperty("LinkColor")
            Me.removeProperty("ParentRowsBackColor")
            Me.removeProperty("ParentRowsForeColor")
            Me.removeProperty("ParentRowsLabelStyle")
            Me.removeProperty("ParentRowsVisible")
            Me.removeProperty("PreferredColumnWidth")
            Me.removeProperty("PreferredRowHeight")
            Me.removeProperty("ReadOnly")
            Me.removeProperty("RowHeadersVisible")
            Me.removeProperty("RowHeaderWidth")
            Me.removeProperty("SelectionBackColor")
            Me.removeProperty("SelectionForeColor")
            ' The legacy name is removed too, so no stale DataGridBackColor entry remains once the
            ' grid is cleared.
            Me.removeProperty("DataGridBackColor")
        Else
            ' Only values that differ from the defaults are kept. A default value removes its
            ' entry, and getDefPropValue supplies the value when it is asked for.
            If myControl.AllowNavigation Then
                Me.removeProperty("AllowNavigation")
            Else
                ' Reached only when the flag is False, so the stored text is getBoolName(False).
                ' saveControlUI stores the literal "FALSE" for the same state.
                Me.setProperty("AllowNavigation", getBoolName(myControl.AllowNavigation))
            End If
            If myControl.AllowSorting Then
                Me.removeProperty("AllowSorting")
            Else
                Me.setProperty("AllowSorting", getBoolName(myControl.AllowSorting))
            End If
            ' Colors are compared here by name. A color whose getColorName text is not exactly the
            ' default name is stored, even if it looks the same.
            If getColorName(myControl.AlternatingBackColor) = DEF_ALTERNATINGBACKCOLOR Then
                Me.removeProperty("AlternatingBackColor")
            Else
                Me.setProperty("AlternatingBackColor", getColorName(myControl.AlternatingBackColor))
            End If
            If getColorName(myControl.BackgroundColor) = DEF_BACKGROUNDCOLOR Then
                Me.removeProperty("BackgroundColor")
                ' DataGridBackColor is removed in both branches, so after a grid is loaded only
                ' BackgroundColor can remain.
                Me.removeProperty("DataGridBackColor")
            Else
                Me.setProperty("BackgroundColor", getColorName(myControl.BackgroundColor))
                Me.removeProperty("DataGridBackColor")
            End If
            ' Enum settings are compared by their name text, both here and in saveControlUI.
            If getBorderStyleName(myControl.BorderStyle) = DEF_BORDERSTYLE Then
                Me.removeProperty("BorderStyle")
            Else
                Me.setProperty("BorderStyle", getBorderStyleName(myControl.BorderStyle))
            End If
            If getColorName(myControl.CaptionBackColor) = DEF_CAPTIONBACKCOLOR Then
                Me.removeProperty("CaptionBackColor")
            Else
                Me.setProperty("CaptionBackColor", getColorName(myControl.CaptionBackColor))
            End If
            ' Fonts are compared by getFontName text here, whereas saveControlUI compares Font
            ' objects with Font.Equals against a parsed default.
            If getFontName(myControl.CaptionFont) = DEF_CAPTIONFONT Then
                Me.removeProperty("CaptionFont")
            Else
                Me.setProperty("CaptionFont", getFontName(myControl.CaptionFont))
            End If
            If getColorName(myControl.CaptionForeColor) = DEF_CAPTIONFORECOLOR Then
                Me.removeProperty("CaptionForeColor")
            Else
                Me.setProperty("CaptionForeColor", getColorName(myControl.CaptionForeColor))
            End If
            ' stringEmpty decides which captions count as the empty default and are not stored.
            If stringEmpty(myControl.CaptionText) Then
                Me.removeProperty("CaptionText")
            Else
                Me.setProperty("CaptionText", myControl.CaptionText)
            End If
            If myControl.CaptionVisible Then
                Me.removeProperty("CaptionVisible")
            Else
                Me.setProperty("CaptionVisible", getBoolName(myControl.CaptionVisible))
            End If
            If myControl.ColumnHeadersVisible Then
                Me.removeProperty("ColumnHeadersVisible")
            Else
                Me.setProperty("ColumnHeadersVisible", getBoolName(myControl.ColumnHeadersVisible))
            End If
            ' FlatMode defaults to False, so the test is inverted and only a True flag is stored.
            If Not myControl.FlatMode Then
                Me.removeProperty("FlatMode")
            Else
                Me.setProperty("FlatMode", getBoolName(myControl.FlatMode))
            End If
            If getColorName(myControl.GridLineColor) = DEF_GRIDLINECOLOR Then
                Me.removeProperty("GridLineColor")
            Else
                Me.setProperty("GridLineColor", getColorName(myControl.GridLineColor))
            End If
            If getDataGridLineStyleName(myControl.GridLineStyle) = DEF_GRIDLINESTYLE Then
                Me.removeProperty("GridLineStyle")
            Else
                Me.setProperty("GridLineStyle", getDataGridLineStyleName(myControl.GridLineStyle))
            End If
            If getColorName(myControl.HeaderBackColor) = DEF_HEADERBACKCOLOR Then
                Me.removeProperty("HeaderBackColor")
            Else
                Me.setProperty("HeaderBackColor", getColorName(myControl.HeaderBackColor))
            End If
            If getFontName(myControl.HeaderFont) = DEF_HEADERFONT Then
                Me.removeProperty("HeaderFont")
            Else
                Me.setProperty("HeaderFont", getFontName(myControl.HeaderFont))
            End If
            If getColorName(myControl.HeaderForeColor) = DEF_HEADERFORECOLOR Then
                Me.removeProperty("HeaderForeColor")
            Else
                Me.setProperty("HeaderForeColor", getColorName(myControl.HeaderForeColor))
            End If
            If getColorName(myControl.LinkColor) = DEF_LINKCOLOR Then
                Me.removeProperty("LinkColor")
            Else
                Me.setProperty("LinkColor", getColorName(myControl.LinkColor))
            End If
            If getColorName(myControl.ParentRowsBackColor) = DEF_PARENTROWSBACKCOLOR Then
                Me.removeProperty("ParentRowsBackColor")
            Else
                Me.setProperty("ParentRowsBackColor", getColorName(myControl.ParentRowsBackColor))
            End If
            If getColorName(myControl.ParentRowsForeColor) = DEF_PARENTROWSFORECOLOR Then
                Me.removeProperty("ParentRowsForeColor")
            Else
                Me.setProperty("ParentRowsForeColor", getColorName(myControl.ParentRowsForeColor))
            End If
            ' Compared by the name helper's text against DEF_PARENTROWSLABELSTYLE, like the other
            ' enum settings.
            If getDataGridParentRowsLabelStyleName(myControl.ParentRowsLabelStyle) = DEF_PARENTROWSLABELSTYLE Then
                Me.removeProperty("ParentRowsLabelStyle")
            Else
                Me.setProperty("ParentRowsLabelStyle", getDataGridParentRowsLabelStyleName(myControl.ParentRowsLabelStyle))
            End If
            If myControl.ParentRowsVisible Then
                Me.removeProperty("ParentRowsVisible")
            Else
                Me.setProperty("ParentRowsVisible", getBoolName(myControl.ParentRowsVisible))
            End If
            ' Integers are compared numerically. For example, width 75 removes the entry and 100
            ' stores "100".
            If myControl.PreferredColumnWidth = DEF_PREFERREDCOLUMNWIDTH Then
                Me.removeProperty("PreferredColumnWidth")
            Else
                Me.setProperty("PreferredColumnWidth", CStr(myControl.PreferredColumnWidth))
            End If
            If myControl.PreferredRowHeight = DEF_PREFERREDROWHEIGHT Then
                Me.removeProperty("PreferredRowHeight")
            Else
                Me.setProperty("PreferredRowHeight", CStr(myControl.PreferredRowHeight))
            End If
            ' ReadOnly is the other setting whose default is False, so only True is stored.
            If Not myControl.ReadOnly Then
                Me.removeProperty("ReadOnly")
            Else
                ' The literal "TRUE" is written, the same text getDefPropValue and the wrapper
                ' use.
                Me.setProperty("ReadOnly", "TRUE")
            End If
            If myControl.RowHeadersVisible Then
                Me.removeProperty("RowHeadersVisible")
            Else
                Me.setProperty("RowHeadersVisible", getBoolName(myControl.RowHeadersVisible))
            End If
            If myControl.RowHeaderWidth = DEF_ROWHEADERWIDTH Then
                Me.removeProperty("RowHeaderWidth")
            Else
                Me.setProperty("RowHeaderWidth", CStr(myControl.RowHeaderWidth))
            End If
            If getColorName(myControl.SelectionBackColor) = DEF_SELECTIONBACKCOLOR Then
                Me.removeProperty("SelectionBackColor")
            Else
                Me.setProperty("SelectionBackColor", getColorName(myControl.SelectionBackColor))
            End If
            If getColorName(myControl.SelectionForeColor) = DEF_SELECTIONFORECOLOR Then
                Me.removeProperty("SelectionForeColor")
            Else
                Me.setProperty("SelectionForeColor", getColorName(myControl.SelectionForeColor))
            End If
        End If

        '*** CHECK TO SEE IF WE ARE ASSIGNING TO UI
        If Not assignToUI Then Return

        '**** SETUP CONTROL ON UI
        If Not IsNothing(m_control) Then
            ' This is reached only when assigning to the UI. The design-time control is made
            ' enabled and visible regardless of the Enabled and Visible entries.
            Me.m_control.Enabled = True
            Me.m_control.Visible = True
        End If

        '*** RE-DISPLAY PROPERTIES
        Me.Refresh()

    End Sub

    '*******************************************************************************
    '*** ASSIGN PROPERTY PAGE TO THE ASSOCIATED CONTROL
    '*******************************************************************************
    Overrides Public Sub assignPropertiesToControl()
        '*** CALL PARENT OBJECT
        MyBase.assignPropertiesToControl()
        '*** LOCAL VARIABLES
        Dim propIndex As Integer
        ' Holds a parsed size until it is clamped at 0.
        Dim sizeValue As Integer
        '*** VERIFY PROPPAGE EXISTS
        Dim myControl As System.Windows.Forms.DataGrid = CType(Me.m_control, System.Windows.Forms.DataGrid)
        ' With no control bound, nothing is assigned; the base assignment above has already run.
        If IsNothing(myControl) Then Return

        '*** ASSIGN ALL PROPERTIES
        propIndex = findPropertyIndex("AllowNavigation")
        ' A found entry is applied. A missing one resets the control to the default, so values
        ' from an earlier state do not survive a reload.
        If (propIndex >= 0) Then
            ' getBoolFromName decides how stored text becomes a Boolean. The same helper reads
            ' every Boolean entry in this method.
            myControl.AllowNavigation = getBoolFromName(m_propList(propIndex).value)
        Else
            myControl.AllowNavigation = True
        End If

        propIndex = findPropertyIndex("AllowSorting")
        If (propIndex >= 0) Then
            myControl.AllowSorting = getBoolFromName(m_propList(propIndex).value)
        Else
            myControl.AllowSorting = True
        End If

        propIndex = findPropertyIndex("AlternatingBackColor")
        If (propIndex >= 0) Then
            ' A color name that fails to parse is swallowed and leaves the control's current
            ' color. Only a missing entry gets the default.
            Try
                myControl.AlternatingBackColor = getColorFromName(m_propList(propIndex).value)
            Catch ex As System.Exception
            End Try
        Else
            ' The default branch is outside any Try, so the default name has to parse.
            myControl.AlternatingBackColor = getColorFromName(Me.DEF_ALTERNATINGBACKCOLOR)
        End If

        propIndex = findPropertyIndex("BackgroundColor")
        If (propIndex >= 0) Then
            Try
                myControl.BackgroundColor = getColorFromName(m_propList(propIndex).value)
            Catch ex As System.Exception
            End Try
        Else
            myControl.BackgroundColor = getColorFromName(Me.DEF_BACKGROUNDCOLOR)
        End If

        propIndex = findPropertyIndex("BorderStyle")
        If (propIndex >= 0) Then
            ' BorderStyle is parsed without a Try. An exception from getBorderStyleFromName ends
            ' the method before CaptionBackColor and every later property is assigned.
            myControl.BorderStyle = getBorderStyleFromName(m_propList(propIndex).value)
        Else
            myControl.BorderStyle = getBorderStyleFromName(Me.DEF_BORDERSTYLE)
        End If

        propIndex = findPropertyIndex("CaptionBackColor")
        If (propIndex >= 0) Then
            Try
                myControl.CaptionBackColor = getColorFromName(m_propList(propIndex).value)
            Catch ex As System.Exception
            End Try
        Else
            myControl.CaptionBackColor = getColorFromName(Me.DEF_CAPTIONBACKCOLOR)
        End If

        propIndex = findPropertyIndex("CaptionFont")
        If (propIndex >= 0) Then
            ' Unlike the colors, this parse is not inside a Try. An exception from getFontFromName
            ' leaves this method, and the properties after it stay unassigned.
            myControl.CaptionFont = getFontFromName(m_propList(propIndex).value)
        Else
            myControl.CaptionFont = getFontFromName(Me.DEF_CAPTIONFONT)
        End If

        propIndex = findPropertyIndex("CaptionForeColor")
        If (propIndex >= 0) Then
            Try
                myControl.CaptionForeColor = getColorFromName(m_propList(propIndex).value)
            Catch ex As System.Exception
            End Try
        Else
            myControl.CaptionForeColor = getColorFromName(Me.DEF_CAPTIONFORECOLOR)
        End If

        propIndex = findPropertyIndex("CaptionText")
        If (propIndex >= 0) Then
            ' The stored text is used as is.
            myControl.CaptionText = m_propList(propIndex).value
        Else
            ' A missing caption entry sets the caption to the empty string. This matches
            ' setControl and saveControlUI, which drop captions that stringEmpty reports as empty.
            myControl.CaptionText = ""
        End If

        propIndex = findPropertyIndex("CaptionVisible")
        If (propIndex >= 0) Then
            myControl.CaptionVisible = getBoolFromName(m_propList(propIndex).value)
        Else
            myControl.CaptionVisible = True
        End If

        propIndex = findPropertyIndex("ColumnHeadersVisible")
        If (propIndex >= 0) Then
            myControl.ColumnHeadersVisible = getBoolFromName(m_propList(propIndex).value)
        Else
            myControl.ColumnHeadersVisible = True
        End If

        propIndex = findPropertyIndex("FlatMode")
        If (propIndex >= 0) Then
            myControl.FlatMode = getBoolFromName(m_propList(propIndex).value)
        Else
            ' A missing FlatMode entry gives False, unlike most Boolean entries in this method.
            myControl.FlatMode = False
        End If

        propIndex = findPropertyIndex("GridLineColor")
        If (propIndex >= 0) Then
            Try
                myControl.GridLineColor = getColorFromName(m_propList(propIndex).value)
            Catch ex As System.Exception
            End Try
        Else
            myControl.GridLineColor = getColorFromName(Me.DEF_GRIDLINECOLOR)
        End If

        propIndex = findPropertyIndex("GridLineStyle")
        If (propIndex >= 0) Then
            ' GridLineStyle, like BorderStyle, is parsed outside a Try, so bad text here also ends
            ' the method early.
            myControl.GridLineStyle = getDataGridLineStyleFromName(m_propList(propIndex).value)
        Else
            myControl.GridLineStyle = getDataGridLineStyleFromName(Me.DEF_GRIDLINESTYLE)
        End If

        propIndex = findPropertyIndex("HeaderBackColor")
        If (propIndex >= 0) Then
            Try
                myControl.HeaderBackColor = getColorFromName(m_propList(propIndex).value)
            Catch ex As System.Exception
            End Try
        Else
            myControl.HeaderBackColor = getColorFromName(Me.DEF_HEADERBACKCOLOR)
        End If

        propIndex = findPropertyIndex("HeaderFont")
        If (propIndex >= 0) Then
            ' HeaderFont is also parsed without a Try, as CaptionFont is.
            myControl.HeaderFont = getFontFromName(m_propList(propIndex).value)
        Else
            myControl.HeaderFont = getFontFromName(Me.DEF_HEADERFONT)
        End If

        propIndex = findPropertyIndex("HeaderForeColor")
        If (propIndex >= 0) Then
            Try
                myControl.HeaderForeColor = getColorFromName(m_propList(propIndex).value)
            Catch ex As System.Exception
            End Try
        Else
            myControl.HeaderForeColor = getColorFromName(Me.DEF_HEADERFORECOLOR)
        End If

        propIndex = findPropertyIndex("LinkColor")
        If (propIndex >= 0) Then
            Try
                myControl.LinkColor = getColorFromName(m_propList(propIndex).value)
            Catch ex As System.Exception
            End Try
        Else
            myControl.LinkColor = getColorFromName(Me.DEF_LINKCOLOR)
        End If

        propIndex = findPropertyIndex("ParentRowsBackColor")
        If (propIndex >= 0) Then
            Try
                myControl.ParentRowsBackColor = getColorFromName(m_propList(propIndex).value)
            Catch ex As System.Exception
            End Try
        Else
            myControl.ParentRowsBackColor = getColorFromName(Me.DEF_PARENTROWSBACKCOLOR)
        End If

        propIndex = findPropertyIndex("ParentRowsForeColor")
        If (propIndex >= 0) Then
            Try
                myControl.ParentRowsForeColor = getColorFromName(m_propList(propIndex).value)
            Catch ex As System.Exception
            End Try
        Else
            myControl.ParentRowsForeColor = getColorFromName(Me.DEF_PARENTROWSFORECOLOR)
        End If

        propIndex = findPropertyIndex("ParentRowsLabelStyle")
        If (propIndex >= 0) Then
            ' ParentRowsLabelStyle is parsed outside a Try as well.
            myControl.ParentRowsLabelStyle = getDataGridParentRowsLabelStyleFromName(m_propList(propIndex).value)
        Else
            myControl.ParentRowsLabelStyle = getDataGridParentRowsLabelStyleFromName(Me.DEF_PARENTROWSLABELSTYLE)
        End If

        propIndex = findPropertyIndex("ParentRowsVisible")
        If (propIndex >= 0) Then
            myControl.ParentRowsVisible = getBoolFromName(m_propList(propIndex).value)
        Else
            myControl.ParentRowsVisible = True
        End If

        propIndex = findPropertyIndex("PreferredColumnWidth")
        If (propIndex >= 0) Then
            ' Negative sizes are clamped to 0; for example, "-20" gives 0 and "120" stays 120.
            ' What strToInt returns for non-numeric text decides the result.
            sizeValue = strToInt(m_propList(propIndex).value)
            If (sizeValue < 0) Then sizeValue = 0
            myControl.PreferredColumnWidth = sizeValue
        Else
            ' A missing entry restores 75 directly, without strToInt or the clamp.
            myControl.PreferredColumnWidth = Me.DEF_PREFERREDCOLUMNWIDTH
        End If

        propIndex = findPropertyIndex("PreferredRowHeight")
        If (propIndex >= 0) Then
            sizeValue = strToInt(m_propList(propIndex).value)
            ' The row height uses the same clamp at 0.
            If (sizeValue < 0) Then sizeValue = 0
            myControl.PreferredRowHeight = sizeValue
        Else
            myControl.PreferredRowHeight = Me.DEF_PREFERREDROWHEIGHT
        End If

        propIndex = findPropertyIndex("ReadOnly")
        If (propIndex >= 0) Then
            myControl.ReadOnly = getBoolFromName(m_propList(propIndex).value)
        Else
            ' With no entry, ReadOnly is False. A stored "TRUE" from setControl or saveControlUI
            ' turns it on through getBoolFromName.
            myControl.ReadOnly = False
        End If

        propIndex = findPropertyIndex("RowHeadersVisible")
        If (propIndex >= 0) Then
            myControl.RowHeadersVisible = getBoolFromName(m_propList(propIndex).value)
        Else
            myControl.RowHeadersVisible = True
        End If

        propIndex = findPropertyIndex("RowHeaderWidth")
        If (propIndex >= 0) Then
            sizeValue = strToInt(m_propList(propIndex).value)
            ' The row header width uses the same clamp at 0.
            If (sizeValue < 0) Then sizeValue = 0
            myControl.RowHeaderWidth = sizeValue
        Else
            myControl.RowHeaderWidth = Me.DEF_ROWHEADERWIDTH
        End If

        propIndex = findPropertyIndex("SelectionBackColor")
        If (propIndex >= 0) Then
            Try
                myControl.SelectionBackColor = getColorFromName(m_propList(propIndex).value)
            Catch ex As System.Exception
            End Try
        Else
            myControl.SelectionBackColor = getColorFromName(Me.DEF_SELECTIONBACKCOLOR)
        End If

        propIndex = findPropertyIndex("SelectionForeColor")
        If (propIndex >= 0) Then
            Try
                myControl.SelectionForeColor = getColorFromName(m_propList(propIndex).value)
            Catch ex As System.Exception
            End Try
        Else
            myControl.SelectionForeColor = getColorFromName(Me.DEF_SELECTIONFORECOLOR)
        End If

        '******** BELOW IS FOR DOWNWARD COMPATIBILITY TO VER 1.0 AND .42**************
        propIndex = findPropertyIndex("DataGridBackColor")
        ' This block runs after the BackgroundColor block, so a legacy DataGridBackColor entry
        ' overrides it. The entry is then removed, so the next save writes only BackgroundColor.
        ' If this block moved above BackgroundColor, the newer entry would win instead.
        If (propIndex >= 0) Then
            Try
                ' The Try covers only the parse. removeProperty below runs whether or not the
                ' legacy color parsed, so an unparsable legacy value is dropped rather than kept.
                myControl.BackgroundColor = getColorFromName(m_propList(propIndex).value)
            Catch ex As System.Exception
            End Try
            '*** DON'T CUT AND PASTE AND LOOK FOR A DEFAULT BECAUSE "DataGridBackColor" has been deprecated
            removeProperty("DataGridBackColor")
        End If

        '**** REDRAW CONTROL
        myControl.Refresh()

    End Sub

    '=========================================================
    '=== SAVE WIDGET UI SETTINGS AND MANAGER SETTINGS
    '=========================================================
    Overloads Overrides Function saveControlUI() As Boolean

        '*** SAVE PARENT VALUES
        If Not MyBase.saveControlUI() Then Return False
        '**** SAVE LOCAL VALUES
        If IsNothing(m_control) Then Return False
        ' This is reached only when the base save succeeded and a control is bound; otherwise
        ' False was returned above.
        Dim myControl As System.Windows.Forms.DataGrid = CType(m_control, System.Windows.Forms.DataGrid)
        ' The text from getBoolName is converted to Boolean by the If. A true result is the
        ' default and drops the entry; otherwise "FALSE" is stored.
        If getBoolName(myControl.AllowNavigation) Then
            removeProperty("AllowNavigation")
        Else
            ' The literal "FALSE" is written here, while setControl stores getBoolName(False) for
            ' the same state.
            setProperty("AllowNavigation", "FALSE")
        End If
        If getBoolName(myControl.AllowSorting) Then
            removeProperty("AllowSorting")
        Else
            setProperty("AllowSorting", "FALSE")
        End If
        ' Here colors are compared as Color values against the parsed default, not as names as in
        ' setControl. Because Color.Equals also weighs known-color state, an ARGB-equal color
        ' created another way is still stored.
        If myControl.AlternatingBackColor.Equals(getColorFromName(Me.DEF_ALTERNATINGBACKCOLOR)) Then
            removeProperty("AlternatingBackColor")
        Else
            setProperty("AlternatingBackColor", getColorName(myControl.AlternatingBackColor))
        End If
        ' Only colors and fonts switch to value comparison in this method. Enum settings are still
        ' compared by name text, as in setControl.
        If getBorderStyleName(myControl.BorderStyle) = DEF_BORDERSTYLE Then
            removeProperty("BorderStyle")
        Else
            setProperty("BorderStyle", getBorderStyleName(myControl.BorderStyle))
        End If
        If myControl.CaptionBackColor.Equals(getColorFromName(Me.DEF_CAPTIONBACKCOLOR)) Then
            removeProperty("CaptionBackColor")
        Else
            setProperty("CaptionBackColor", getColorName(myControl.CaptionBackColor))
        End If
        ' Fonts are compared with Font.Equals against a freshly parsed default font.
        If myControl.CaptionFont.Equals(getFontFromName(DEF_CAPTIONFONT)) Then
            removeProperty("CaptionFont")
        Else
            setProperty("CaptionFont", getFontName(myControl.CaptionFont))
        End If
        If myControl.CaptionForeColor.Equals(getColorFromName(Me.DEF_CAPTIONFORECOLOR)) Then
            removeProperty("CaptionForeColor")
        Else
            setProperty("CaptionForeColor", getColorName(myControl.CaptionForeColor))
        End If
        If stringEmpty(myControl.CaptionText) Then
            removeProperty("CaptionText")
        Else
            setProperty("CaptionText", myControl.CaptionText)
        End If
        If getBoolName(myControl.CaptionVisible) Then
            removeProperty("CaptionVisible")
        Else
            setProperty("CaptionVisible", "FALSE")
        End If
        If getBoolName(myControl.ColumnHeadersVisible) Then
            removeProperty("ColumnHeadersVisible")
        Else
            setProperty("ColumnHeadersVisible", "FALSE")
        End If
        ' The legacy DataGridBackColor is dropped in both branches, so saving leaves only
        ' BackgroundColor.
        If myControl.BackgroundColor.Equals(getColorFromName(Me.DEF_BACKGROUNDCOLOR)) Then
            removeProperty("BackgroundColor")
            removeProperty("DataGridBackColor")
        Else
            setProperty("BackgroundColor", getColorName(myControl.BackgroundColor))
            removeProperty("DataGridBackColor")
        End If
        ' FlatMode defaults to off, so only a true value is stored, as the literal "TRUE".
        If Not CBool(getBoolName(myControl.FlatMode)) Then
            removeProperty("FlatMode")
        Else
            setProperty("FlatMode", "TRUE")
        End If
        If myControl.GridLineColor.Equals(getColorFromName(Me.DEF_GRIDLINECOLOR)) Then
            removeProperty("GridLineColor")
        Else
            setProperty("GridLineColor", getColorName(myControl.GridLineColor))
        End If
        If getDataGridLineStyleName(myControl.GridLineStyle) = DEF_GRIDLINESTYLE Then
            removeProperty("GridLineStyle")
        Else
            setProperty("GridLineStyle", getDataGridLineStyleName(myControl.GridLineStyle))
        End If
        If myControl.HeaderBackColor.Equals(getColorFromName(Me.DEF_HEADERBACKCOLOR)) Then
            removeProperty("HeaderBackColor")
        Else
            setProperty("HeaderBackColor", getColorName(myControl.HeaderBackColor))
        End If
        If myControl.HeaderFont.Equals(getFontFromName(Me.DEF_HEADERFONT)) Then
            removeProperty("HeaderFont")
        Else
            setProperty("HeaderFont", getFontName(myControl.HeaderFont))
        End If
        If myControl.HeaderForeColor.Equals(getColorFromName(Me.DEF_HEADERFORECOLOR)) Then
            removeProperty("HeaderForeColor")
        Else
            setProperty("HeaderForeColor", getColorName(myControl.HeaderForeColor))
        End If
        If myControl.LinkColor.Equals(getColorFromName(Me.DEF_LINKCOLOR)) Then
            removeProperty("LinkColor")
        Else
            setProperty("LinkColor", getColorName(myControl.LinkColor))
        End If
        If myControl.ParentRowsBackColor.Equals(getColorFromName(Me.DEF_PARENTROWSBACKCOLOR)) Then
            removeProperty("ParentRowsBackColor")
        Else
            setProperty("ParentRowsBackColor", getColorName(myControl.ParentRowsBackColor))
        End If
        If myControl.ParentRowsForeColor.Equals(getColorFromName(Me.DEF_PARENTROWSFORECOLOR)) Then
            removeProperty("ParentRowsForeColor")
        Else
            setProperty("ParentRowsForeColor", getColorName(myControl.ParentRowsForeColor))
        End If
        If getDataGridParentRowsLabelStyleName(myControl.ParentRowsLabelStyle) = DEF_PARENTROWSLABELSTYLE Then
            removeProperty("ParentRowsLabelStyle")
        Else
            setProperty("ParentRowsLabelStyle", getDataGridParentRowsLabelStyleName(myControl.ParentRowsLabelStyle))
        End If
        If getBoolName(myControl.ParentRowsVisible) Then
            removeProperty("ParentRowsVisible")
        Else
            setProperty("ParentRowsVisible", "FALSE")
        End If
        If myControl.PreferredColumnWidth = DEF_PREFERREDCOLUMNWIDTH Then
            removeProperty("PreferredColumnWidth")
        Else
            ' The width is stored as decimal text; for example, 120 becomes "120".
            setProperty("PreferredColumnWidth", CStr(strToInt(CStr(myControl.PreferredColumnWidth))))
        End If
        ' Row height uses the same numeric test and text form. For example, 20 is stored as "20".
        If myControl.PreferredRowHeight = DEF_PREFERREDROWHEIGHT Then
            removeProperty("PreferredRowHeight")
        Else
            setProperty("PreferredRowHeight", CStr(strToInt(CStr(myControl.PreferredRowHeight))))
        End If
        ' ReadOnly, like FlatMode, stores only True, as the literal "TRUE" that
        ' assignPropertiesToControl reads back with getBoolFromName.
        If Not CBool(getBoolName(myControl.ReadOnly)) Then
            removeProperty("ReadOnly")
        Else
            setProperty("ReadOnly", "TRUE")
        End If
        If getBoolName(myControl.RowHeadersVisible) Then
            removeProperty("RowHeadersVisible")
        Else
            setProperty("RowHeadersVisible", "FALSE")
        End If
        If myControl.RowHeaderWidth = DEF_ROWHEADERWIDTH Then
            removeProperty("RowHeaderWidth")
        Else
            setProperty("RowHeaderWidth", CStr(strToInt(CStr(myControl.RowHeaderWidth))))
        End If
        If myControl.SelectionBackColor.Equals(getColorFromName(Me.DEF_SELECTIONBACKCOLOR)) Then
            removeProperty("SelectionBackColor")
        Else
            setProperty("SelectionBackColor", getColorName(myControl.SelectionBackColor))
        End If
        If myControl.SelectionForeColor.Equals(getColorFromName(Me.DEF_SELECTIONFORECOLOR)) Then
            removeProperty("SelectionForeColor")
        Else
            setProperty("SelectionForeColor", getColorName(myControl.SelectionForeColor))
        End If
        '**** RE-DISPLAY THE CONTROL ON THE UI
        m_control.Enabled = True
        ' Together with Enabled above, the control is forced visible after every save, independent
        ' of the saved Visible entry.
        m_control.Visible = True
        '*** RETURN VALUE
        Return True
    End Function

    '==========================================================
    '== GET/SET DYNAMIC PROPERTY VALUE
    '== RETURN: 
    '==   1-SUCCESS, SET WAS CORRECT TYPE AND WITHIN RANGE
    '==   0-FAILURE, PROP NAME NOT DEFINED OR FAILED RANGE VALIDATION
    '==========================================================
    Overloads Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
        '*** CALL BASE CLASS FOR UNIVERSAL PROPERTIES
        If MyBase.getDynamicPropertyValue(name, args, value) Then Return True
        '*** RETURN PROPERTY LOOKUP
        Dim myControl As System.Windows.Forms.DataGrid = CType(m_control, System.Windows.Forms.DataGrid)
        ' With no grid bound, this returns False and leaves value as the base call left it.
        If IsNothing(myControl) Then Return False
        ' Each branch returns the text form that setDynamicPropertyValue parses. The wrapper
        ' records these strings as the old and new values of its undo commands.
        If name = "AllowNavigation" Then value = getBoolName(myControl.AllowNavigation) : Return True
        If name = "AllowSorting" Then value = getBoolName(myControl.AllowSorting) : Return True
        If name = "AlternatingBackColor" Then value = getColorName(myControl.AlternatingBackColor) : Return True
        ' There is no read branch for the legacy DataGridBackColor name, so asking for it ends at
        ' the bottom with empty text and False.
        If name = "BackgroundColor" Then value = getColorName(myControl.BackgroundColor) : Return True
        If name = "BorderStyle" Then value = getBorderStyleName(myControl.BorderStyle) : Return True
        If name = "CaptionBackColor" Then value = getColorName(myControl.CaptionBackColor) : Return True
        ' Fonts are returned as getFontName text, which setDynamicPropertyValue parses back with
        ' getFontFromName.
        If name = "CaptionFont" Then value = getFontName(myControl.CaptionFont) : Return True
        If name = "CaptionForeColor" Then value = getColorName(myControl.CaptionForeColor) : Return True
        ' CaptionText is the one value returned without a name helper or CStr.
        If name = "CaptionText" Then value = myControl.CaptionText : Return True
        If name = "CaptionVisible" Then value = getBoolName(myControl.CaptionVisible) : Return True
        If name = "ColumnHeadersVisible" Then value = getBoolName(myControl.ColumnHeadersVisible) : Return True
        If name = "FlatMode" Then value = getBoolName(myControl.FlatMode) : Return True
        If name = "GridLineColor" Then value = getColorName(myControl.GridLineColor) : Return True
        If name = "GridLineStyle" Then value = getDataGridLineStyleName(myControl.GridLineStyle) : Return True
        If name = "HeaderBackColor" Then value = getColorName(myControl.HeaderBackColor) : Return True
        If name = "HeaderFont" Then value = getFontName(myControl.HeaderFont) : Return True
        If name = "HeaderForeColor" Then value = getColorName(myControl.HeaderForeColor) : Return True
        If name = "LinkColor" Then value = getColorName(myControl.LinkColor) : Return True
        If name = "ParentRowsBackColor" Then value = getColorName(myControl.ParentRowsBackColor) : Return True
        If name = "ParentRowsForeColor" Then value = getColorName(myControl.ParentRowsForeColor) : Return True
        If name = "ParentRowsLabelStyle" Then value = getDataGridParentRowsLabelStyleName(myControl.ParentRowsLabelStyle) : Return True
        If name = "ParentRowsVisible" Then value = getBoolName(myControl.ParentRowsVisible) : Return True
        ' Integers use CStr. For example, a width of 75 reads as "75", the same text
        ' getDefPropValue gives as the default.
        If name = "PreferredColumnWidth" Then value = CStr(myControl.PreferredColumnWidth) : Return True
        If name = "PreferredRowHeight" Then value = CStr(myControl.PreferredRowHeight) : Return True
        If name = "ReadOnly" Then value = getBoolName(myControl.ReadOnly) : Return True
        If name = "RowHeadersVisible" Then value = getBoolName(myControl.RowHeadersVisible) : Return True
        If name = "RowHeaderWidth" Then value = CStr(myControl.RowHeaderWidth) : Return True
        If name = "SelectionBackColor" Then value = getColorName(myControl.SelectionBackColor) : Return True
        If name = "SelectionForeColor" Then value = getColorName(myControl.SelectionForeColor) : Return True
        ' An unknown name clears value to the empty string and returns False.
        value = ""
        Return False
    End Function

    ''' <summary>
    ''' Writes one named setting to the bound grid from its text form. It returns True only when a
    ''' value was assigned or the Disconnect action ran. It accepts every grid name
    ''' getDynamicPropertyValue reads.
    ''' </summary>
    Overrides Public Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
        '*** CALL BASE CLASS TO SEE IF STANDARD PROPERTY
        If MyBase.setDynamicPropertyValue(name, args, value) Then Return True
        ' This stays False unless an assignment completes. It is set after the assignment on each
        ' line, so a parse that throws leaves it False.
        Dim generated As Boolean = False
        ' Shared by the three size branches. Each parses into it and clamps it before assigning.
        Dim sizeValue As Integer
        '*** GET WIDGET VARIABLES
        Dim myControl As System.Windows.Forms.DataGrid = CType(m_control, System.Windows.Forms.DataGrid)
        ' The base call above runs even with no grid bound. Only the grid names below need a grid,
        ' and they return False without one.
        If IsNothing(myControl) Then Return False
        '*** HANDLE VALID SET PROPERTIES
        Try
            ' Each match sets the property, marks success and jumps past the remaining tests to
            ' the exit label.
            If name = "AllowNavigation" Then myControl.AllowNavigation = getBoolFromName(value) : generated = True : GoTo BYPASSEXIT
            ' Leaving a Try with GoTo is allowed in VB. The label sits after End Try, so every
            ' jump lands on the single return.
            If name = "AllowSorting" Then myControl.AllowSorting = getBoolFromName(value) : generated = True : GoTo BYPASSEXIT
            ' If getColorFromName throws on a name, control goes to the Catch. The grid keeps its
            ' color and the method returns False.
            If name = "AlternatingBackColor" Then myControl.AlternatingBackColor = getColorFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "BackgroundColor" Then myControl.BackgroundColor = getColorFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "BorderStyle" Then myControl.BorderStyle = getBorderStyleFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "CaptionBackColor" Then myControl.CaptionBackColor = getColorFromName(value) : generated = True : GoTo BYPASSEXIT
            ' The fonts follow the same path. A parse that throws leaves the current font and
            ' returns False.
            If name = "CaptionFont" Then myControl.CaptionFont = getFontFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "CaptionForeColor" Then myControl.CaptionForeColor = getColorFromName(value) : generated = True : GoTo BYPASSEXIT
            ' CaptionText is assigned without any parsing.
            If name = "CaptionText" Then myControl.CaptionText = value : generated = True : GoTo BYPASSEXIT
            If name = "CaptionVisible" Then myControl.CaptionVisible = getBoolFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "ColumnHeadersVisible" Then myControl.ColumnHeadersVisible = getBoolFromName(value) : generated = True : GoTo BYPASSEXIT
            ' "Disconnect" is an action, not a stored setting. It detaches the data source and
            ' ignores value, and getDynamicPropertyValue has no matching read.
            If name = "Disconnect" Then myControl.DataSource = Nothing : generated = True : GoTo BYPASSEXIT
            If name = "FlatMode" Then myControl.FlatMode = getBoolFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "GridLineColor" Then myControl.GridLineColor = getColorFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "GridLineStyle" Then myControl.GridLineStyle = getDataGridLineStyleFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "HeaderBackColor" Then myControl.HeaderBackColor = getColorFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "HeaderFont" Then myControl.HeaderFont = getFontFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "HeaderForeColor" Then myControl.HeaderForeColor = getColorFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "LinkColor" Then myControl.LinkColor = getColorFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "ParentRowsBackColor" Then myControl.ParentRowsBackColor = getColorFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "ParentRowsForeColor" Then myControl.ParentRowsForeColor = getColorFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "ParentRowsLabelStyle" Then myControl.ParentRowsLabelStyle = getDataGridParentRowsLabelStyleFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "ParentRowsVisible" Then myControl.ParentRowsVisible = getBoolFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "PreferredColumnWidth" Then
                ' Negative sizes become 0, as in assignPropertiesToControl; for example, "-5" sets
                ' 0.
                sizeValue = strToInt(value)
                If (sizeValue < 0) Then sizeValue = 0
                myControl.PreferredColumnWidth = sizeValue
                generated = True
                GoTo BYPASSEXIT
            End If
            If name = "PreferredRowHeight" Then
                ' For example, "-1" sets 0 and "24" sets 24.
                sizeValue = strToInt(value)
                If (sizeValue < 0) Then sizeValue = 0
                myControl.PreferredRowHeight = sizeValue
                generated = True
                GoTo BYPASSEXIT
            End If
            If name = "ReadOnly" Then myControl.ReadOnly = getBoolFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "RowHeadersVisible" Then myControl.RowHeadersVisible = getBoolFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "RowHeaderWidth" Then
                ' The row header width uses the same clamp. For example, "40" sets 40 and "-3"
                ' sets 0.
                sizeValue = strToInt(value)
                If (sizeValue < 0) Then sizeValue = 0
                myControl.RowHeaderWidth = sizeValue
                generated = True
                GoTo BYPASSEXIT
            End If
            If name = "SelectionBackColor" Then myControl.SelectionBackColor = getColorFromName(value) : generated = True : GoTo BYPASSEXIT
            If name = "SelectionForeColor" Then myControl.SelectionForeColor = getColorFromName(value) : generated = True : GoTo BYPASSEXIT
        Catch ex As System.Exception
            '*** IGNORE
        End Try
' This label is reached after a match, after a caught exception, or when no name matched. The last
' two return False.
BYPASSEXIT:
        '*** RETURN STATUS
        Return generated
    End Function

End Class
