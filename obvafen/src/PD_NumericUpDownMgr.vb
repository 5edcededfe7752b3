' Lets a form designer edit NumericUpDown widgets through a property page, translating between a
' live NumericUpDown and a list of named string properties. setControl and saveControlUI read the
' control into the list and keep only values that differ from the defaults that getDefPropValue
' reports. assignPropertiesToControl goes the other way and falls back to those defaults for any
' missing entry. getDynamicPropertyValue and setDynamicPropertyValue read and write the live
' control by the same key names ("DecPlaces", "Hex", "Inc", "Max", "Min" and so on). The nested
' PD_PropEditWrapper is what the property grid actually edits: its visible setters change the real
' widget and record the before and after strings through the form's addEditPropCommand.
Imports System.ComponentModel

''' <summary>
''' Each key name used below ("BorderStyle", "DecPlaces", "Hex", "Inc", "Max", "Min", "ReadOnly",
''' "TextAlign", "Thousands", "UpDownAlign", "Value") must be spelled the same in getDefPropValue,
''' setControl, assignPropertiesToControl, saveControlUI, both dynamic property methods and the
''' wrapper, or a value will be read under one name and written under another.
''' </summary>
Public Class PD_NumericUpDownMgr

    ''' <summary>
    ''' Defaults are held as names, not enum values. They are compared with StrComp against the
    ''' names PD_WinTypeMgr produces and turned back into enums with its ...FromName helpers, so
    ''' they must match that naming exactly.
    ''' </summary>
    Private Const DEF_BACK_COLOR As String = "Window"
    Private Const DEF_BORDER_STYLE As String = "Fixed3D"
    Private Const DEF_CONTENT_ALIGNMENT As String = "Left"
    Private Const DEF_FORE_COLOR As String = "WindowText"
    Private Const DEF_UPDOWN_ALIGNMENT As String = "Right"

    ''' <summary>
    ''' Builds the designer-generated parts first, then labels and attaches the property grid that
    ''' setControl later fills with a PD_PropEditWrapper.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.m_propertyGrid.Text = "NumericUpDown Property Page"
        ' The grid is added to this page's Controls after its caption is set, so it exists before
        ' any setControl call hands it a widget.
        Me.Controls.Add(Me.m_propertyGrid)
    End Sub

    ''' <summary>
    ''' On closing, the grid is told first through gridClosing, and only then is the optional close
    ''' callback run, so the callback sees a grid that has already finished its closing work.
    ''' </summary>
    Protected Overloads Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        Me.m_propertyGrid.gridClosing()
        ' The callback is optional; when no handler has been stored, closing only notifies the
        ' grid.
        If Not (IsNothing(m_ppgCloseEventHandler)) Then
            Call m_ppgCloseEventHandler.Invoke()
        End If
    End Sub

    ''' <summary>
    ''' Supplies the default foreground colour name to the base class, which consults it through
    ''' this override.
    ''' </summary>
    Protected Overrides Function defForeColorName() As String
        Return PD_NumericUpDownMgr.DEF_FORE_COLOR
    End Function

    ''' <summary>
    ''' Supplies the default background colour name to the base class in the same way as
    ''' defForeColorName.
    ''' </summary>
    Protected Overrides Function defBackColorName() As String
        Return PD_NumericUpDownMgr.DEF_BACK_COLOR
    End Function

    ''' <summary>
    ''' Resolves a default in two stages: any non-Nothing answer from the base class (shared
    ''' properties such as colours or position) wins; otherwise the NumericUpDown keys below are
    ''' checked. For example, "Max" with a base result of Nothing returns "100", and a name matched
    ''' nowhere returns an empty string. StrComp without a compare argument follows the module's
    ''' Option Compare setting.
    ''' </summary>
    Public Overrides Function getDefPropValue(ByVal name As String) As String
        Dim baseVal As String = MyBase.getDefPropValue(name)
        If Not (IsNothing(baseVal)) Then Return baseVal
        ' These defaults mirror the tests in setControl and saveControlUI: an entry is removed
        ' exactly when the control holds these values (Maximum 100, Minimum 0, Increment 1 and so
        ' on), so the list only stores departures from them.
        If StrComp(name, "BorderStyle") = 0 Then
            Return PD_NumericUpDownMgr.DEF_BORDER_STYLE
        ElseIf StrComp(name, "DecPlaces") = 0 Then
            Return "0"
        ElseIf StrComp(name, "Hex") = 0 Then
            Return "FALSE"
        ElseIf StrComp(name, "Inc") = 0 Then
            Return "1"
        ElseIf StrComp(name, "Max") = 0 Then
            Return "100"
        ElseIf StrComp(name, "Min") = 0 Then
            Return "0"
        ElseIf StrComp(name, "ReadOnly") = 0 Then
            Return "FALSE"
        ElseIf StrComp(name, "TextAlign") = 0 Then
            Return PD_NumericUpDownMgr.DEF_CONTENT_ALIGNMENT
        ElseIf StrComp(name, "Thousands") = 0 Then
            Return "FALSE"
        ElseIf StrComp(name, "UpDownAlign") = 0 Then
            Return PD_NumericUpDownMgr.DEF_UPDOWN_ALIGNMENT
        ElseIf StrComp(name, "Value") = 0 Then
            Return "0"
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Binds the page to a control, or unbinds it when ctrl is Nothing. The type check compares the
    ''' runtime class name as a string, so only an exact NumericUpDown passes; a subclass such as
    ''' PD_PropEditWrapper has another name and is rejected with a message box before the base class
    ''' sees it.
    ''' </summary>
    Public Overrides Sub setControl(ByVal ctrl As System.Windows.Forms.Control, ByVal assignToUI As Boolean)
        If Not (IsNothing(ctrl)) Then
            If StrComp(ctrl.GetType.Name.ToString, "NumericUpDown") <> 0 Then
                Call MessageBox.Show("Internal Error: Control not a NumericUpDown", "Internal Error")
                Return
            End If
        End If

        ' The base class handles its shared properties first; the NumericUpDown-specific work
        ' below runs only after it.
        Call MyBase.setControl(ctrl, assignToUI)

        Dim nud As NumericUpDown = ctrl
        If Not (IsNothing(nud)) Then
            ' A fresh wrapper is built on every bind, so the grid always forwards its edits to the
            ' widget just passed in and records them against this manager and form.
            Call Me.m_propertyGrid.setWidget(Me.m_form, nud, New PD_PropEditWrapper(Me.m_form, Me, nud), Me)
        End If

        ' With no control, all eleven NumericUpDown entries are dropped, so no values from a
        ' previously bound widget remain in the list.
        If (IsNothing(nud)) Then
            Call Me.removeProperty("BorderStyle")
            Call Me.removeProperty("DecPlaces")
            Call Me.removeProperty("Hex")
            Call Me.removeProperty("Inc")
            Call Me.removeProperty("Max")
            Call Me.removeProperty("Min")
            Call Me.removeProperty("ReadOnly")
            Call Me.removeProperty("TextAlign")
            Call Me.removeProperty("Thousands")
            Call Me.removeProperty("UpDownAlign")
            Call Me.removeProperty("Value")
        Else
            ' Each property follows the same rule: remove the entry when the control holds the
            ' default, otherwise store it as a string. For example, DecimalPlaces 2 stores "2",
            ' while DecimalPlaces 0 removes "DecPlaces".
            If StrComp(PD_WinTypeMgr.getBorderStyleName(nud.BorderStyle), PD_NumericUpDownMgr.DEF_BORDER_STYLE) = 0 Then
                Call Me.removeProperty("BorderStyle")
            Else
                Call Me.setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(nud.BorderStyle))
            End If
            If nud.DecimalPlaces = 0 Then
                Call Me.removeProperty("DecPlaces")
            Else
                Call Me.setProperty("DecPlaces", CStr(nud.DecimalPlaces))
            End If
            If nud.Hexadecimal = False Then
                Call Me.removeProperty("Hex")
            Else
                ' Booleans are stored only when true, as "TRUE", because false is the default
                ' reported by getDefPropValue.
                Call Me.setProperty("Hex", "TRUE")
            End If
            If nud.Increment = 1 Then
                Call Me.removeProperty("Inc")
            Else
                ' Increment, Maximum, Minimum and Value are Decimal and go through CStr, which
                ' formats with the current culture's decimal separator.
                Call Me.setProperty("Inc", CStr(nud.Increment))
            End If
            If nud.Maximum = 100 Then
                Call Me.removeProperty("Max")
            Else
                Call Me.setProperty("Max", CStr(nud.Maximum))
            End If
            If nud.Minimum = 0 Then
                Call Me.removeProperty("Min")
            Else
                Call Me.setProperty("Min", CStr(nud.Minimum))
            End If
            If nud.ReadOnly = False Then
                Call Me.removeProperty("ReadOnly")
            Else
                Call Me.setProperty("ReadOnly", "TRUE")
            End If
            ' Alignment values become names through PD_WinTypeMgr before being compared with the
            ' default name, since the constants hold names rather than enum values.
            If StrComp(PD_WinTypeMgr.getTextAlignName(nud.TextAlign), PD_NumericUpDownMgr.DEF_CONTENT_ALIGNMENT) = 0 Then
                Call Me.removeProperty("TextAlign")
            Else
                Call Me.setProperty("TextAlign", PD_WinTypeMgr.getTextAlignName(nud.TextAlign))
            End If
            If nud.ThousandsSeparator = False Then
                Call Me.removeProperty("Thousands")
            Else
                Call Me.setProperty("Thousands", "TRUE")
            End If
            If StrComp(PD_WinTypeMgr.getUpDownAlignName(nud.UpDownAlign), PD_NumericUpDownMgr.DEF_UPDOWN_ALIGNMENT) = 0 Then
                Call Me.removeProperty("UpDownAlign")
            Else
                Call Me.setProperty("UpDownAlign", PD_WinTypeMgr.getUpDownAlignName(nud.UpDownAlign))
            End If
            If nud.Value = 0 Then
                Call Me.removeProperty("Value")
            Else
                ' A Value of 0 is treated as the default and removed even when Minimum is above 0;
                ' assignPropertiesToControl later clamps a missing Value into range.
                Call Me.setProperty("Value", CStr(nud.Value))
            End If
        End If

        ' With assignToUI False only the property list is refreshed from the control; the control
        ' and the page are left untouched.
        If assignToUI = False Then
            Return
        End If

        ' The control held in m_control is forced enabled and visible, then the page is redrawn to
        ' show the newly bound widget.
        If Not (IsNothing(m_control)) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If
        Call Me.Refresh()
    End Sub

    ''' <summary>
    ''' Pushes the stored list onto the control after the base class has applied its shared
    ''' properties. Every NumericUpDown property is written: from its entry when present, otherwise
    ''' from the same default that getDefPropValue reports, so a removed entry resets the control.
    ''' </summary>
    Public Overrides Sub assignPropertiesToControl()
        Call MyBase.assignPropertiesToControl()

        Dim i As Integer
        Dim fmin As Single
        Dim fmax As Single
        Dim fval As Single

        ' Converts the generic m_control to NumericUpDown; when nothing is bound there is nothing
        ' to assign.
        Dim nud As NumericUpDown = m_control
        If IsNothing(nud) Then
            Return
        End If

        ' set values
        i = findPropertyIndex("BorderStyle")
        If i >= 0 Then
            nud.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(Me.m_propList(i).value)
        Else
            nud.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(PD_NumericUpDownMgr.DEF_BORDER_STYLE)
        End If
        ' A missing "DecPlaces" entry resets the control to zero decimal places.
        i = findPropertyIndex("DecPlaces")
        If i >= 0 Then
            fval = PD_WinTypeMgr.strToInt(Me.m_propList(i).value)
            If fval < 0.0 Then fval = 0.0
            nud.DecimalPlaces = PD_WinTypeMgr.strToInt(Me.m_propList(i).value)
        Else
            nud.DecimalPlaces = 0
        End If
        i = findPropertyIndex("Hex")
        If i >= 0 Then
            nud.Hexadecimal = PD_WinTypeMgr.getBoolFromName(Me.m_propList(i).value)
        Else
            nud.Hexadecimal = False
        End If
        ' A negative parsed increment is raised to 0 before conversion to Decimal, so an entry of
        ' "-2" sets Increment 0.
        i = findPropertyIndex("Inc")
        If i >= 0 Then
            fval = PD_WinTypeMgr.strToSingle(Me.m_propList(i).value)
            If fval < 0.0 Then fval = 0.0
            nud.Increment = CDec(fval)
        Else
            nud.Increment = 1
        End If
        ' min and max NEED to be set in the correct ORDER, because the Value control tests for a reasonable value in each case
        i = findPropertyIndex("Min")
        If i >= 0 Then
            fmin = PD_WinTypeMgr.strToSingle(Me.m_propList(i).value)
            If CDec(fmin) > nud.Maximum Then
                nud.Maximum = CDec(fmin)
            End If
            nud.Minimum = CDec(fmin)
        Else
            ' With no "Min" entry the default 0 goes through the same raise-then-set sequence.
            fmin = 0.0
            If CDec(fmin) > nud.Maximum Then
                nud.Maximum = CDec(fmin)
            End If
            nud.Minimum = CDec(fmin)
        End If
        i = findPropertyIndex("Max")
        ' The mirror of the Min step: Minimum is lowered first when needed. If Min 150 is stored
        ' but Max is absent, fmax is the default 100, so Minimum drops to 100 and Maximum becomes
        ' 100; the stored minimum does not survive a missing maximum.
        If i >= 0 Then
            fmax = PD_WinTypeMgr.strToSingle(Me.m_propList(i).value)
            If CDec(fmax) < nud.Minimum Then
                nud.Minimum = CDec(fmax)
            End If
            nud.Maximum = CDec(fmax)
        Else
            fmax = 100.0
            If CDec(fmax) < nud.Minimum Then
                nud.Minimum = CDec(fmax)
            End If
            nud.Maximum = CDec(fmax)
        End If
        i = findPropertyIndex("ReadOnly")
        If i >= 0 Then
            nud.ReadOnly = PD_WinTypeMgr.getBoolFromName(Me.m_propList(i).value)
        Else
            nud.ReadOnly = False
        End If
        i = findPropertyIndex("TextAlign")
        If i >= 0 Then
            nud.TextAlign = PD_WinTypeMgr.getTextAlignFromName(Me.m_propList(i).value)
        Else
            nud.TextAlign = PD_WinTypeMgr.getTextAlignFromName(PD_NumericUpDownMgr.DEF_CONTENT_ALIGNMENT)
        End If
        i = findPropertyIndex("Thousands")
        If i >= 0 Then
            nud.ThousandsSeparator = PD_WinTypeMgr.getBoolFromName(Me.m_propList(i).value)
        Else
            nud.ThousandsSeparator = False
        End If
        i = findPropertyIndex("UpDownAlign")
        If i >= 0 Then
            nud.UpDownAlign = PD_WinTypeMgr.getUpDownAlignFromName(Me.m_propList(i).value)
        Else
            nud.UpDownAlign = PD_WinTypeMgr.getUpDownAlignFromName(PD_NumericUpDownMgr.DEF_UPDOWN_ALIGNMENT)
        End If
        i = findPropertyIndex("Value")
        If i >= 0 Then
            ' Value is clamped to the range the control holds after the Min and Max steps, because
            ' NumericUpDown rejects a Value outside Minimum..Maximum. With Min 10, Max 20 and a
            ' stored "25", the control gets 20. The arithmetic goes through Single, so Decimal
            ' values carry only Single precision here.
            fmin = CSng(nud.Minimum)
            fmax = CSng(nud.Maximum)
            fval = PD_WinTypeMgr.strToSingle(Me.m_propList(i).value)
            If fval < fmin Then
                fval = fmin
            ElseIf fval > fmax Then
                fval = fmax
            End If
            nud.Value = CDec(fval)
        Else
            ' Without a "Value" entry the default 0 is clamped the same way, so a range of 10..20
            ' gives Value 10.
            fmin = CSng(nud.Minimum)
            fmax = CSng(nud.Maximum)
            fval = 0.0
            If fval < fmin Then
                fval = fmin
            ElseIf fval > fmax Then
                fval = fmax
            End If
            nud.Value = CDec(fval)
        End If

        ' Repaints the control so the assigned appearance shows at once.
        Call nud.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the bound control back into the property list, using the same remove-when-default rule
    ''' as setControl. Returns False when the base class fails or no control is bound; in both cases
    ''' the list is left as it was for the NumericUpDown keys.
    ''' </summary>
    Public Overrides Function saveControlUI() As Boolean
        If MyBase.saveControlUI = False Then Return False

        If IsNothing(m_control) Then
            Return False
        End If
        ' m_control was checked for Nothing just above, so this conversion yields a usable
        ' NumericUpDown.
        Dim ctrl As NumericUpDown = m_control

        If StrComp(PD_WinTypeMgr.getBorderStyleName(ctrl.BorderStyle), PD_NumericUpDownMgr.DEF_BORDER_STYLE) = 0 Then
            Call Me.removeProperty("BorderStyle")
        Else
            Call Me.setProperty("BorderStyle", PD_WinTypeMgr.getBorderStyleName(ctrl.BorderStyle))
        End If
        If ctrl.DecimalPlaces = 0 Then
            Call Me.removeProperty("DecPlaces")
        Else
            Call Me.setProperty("DecPlaces", CStr(ctrl.DecimalPlaces))
        End If
        If ctrl.Hexadecimal = False Then
            Call Me.removeProperty("Hex")
        Else
            Call Me.setProperty("Hex", "TRUE")
        End If
        If ctrl.Increment = 1 Then
            Call Me.removeProperty("Inc")
        Else
            Call Me.setProperty("Inc", CStr(ctrl.Increment))
        End If
        If ctrl.Maximum = 100 Then
            Call Me.removeProperty("Max")
        Else
            Call Me.setProperty("Max", CStr(ctrl.Maximum))
        End If
        If ctrl.Minimum = 0 Then
            Call Me.removeProperty("Min")
        Else
            Call Me.setProperty("Min", CStr(ctrl.Minimum))
        End If
        If ctrl.ReadOnly = False Then
            Call Me.removeProperty("ReadOnly")
        Else
            Call Me.setProperty("ReadOnly", "TRUE")
        End If
        If StrComp(PD_WinTypeMgr.getTextAlignName(ctrl.TextAlign), PD_NumericUpDownMgr.DEF_CONTENT_ALIGNMENT) = 0 Then
            Call Me.removeProperty("TextAlign")
        Else
            Call Me.setProperty("TextAlign", PD_WinTypeMgr.getTextAlignName(ctrl.TextAlign))
        End If
        If ctrl.ThousandsSeparator = False Then
            Call Me.removeProperty("Thousands")
        Else
            Call Me.setProperty("Thousands", "TRUE")
        End If
        If StrComp(PD_WinTypeMgr.getUpDownAlignName(ctrl.UpDownAlign), PD_NumericUpDownMgr.DEF_UPDOWN_ALIGNMENT) = 0 Then
            Call Me.removeProperty("UpDownAlign")
        Else
            Call Me.setProperty("UpDownAlign", PD_WinTypeMgr.getUpDownAlignName(ctrl.UpDownAlign))
        End If
        If ctrl.Value = 0 Then
            Call Me.removeProperty("Value")
        Else
            Call Me.setProperty("Value", CStr(ctrl.Value))
        End If

        ' As in setControl, a saved control is left enabled and visible.
        If Not (IsNothing(m_control)) Then
            m_control.Enabled = True
            m_control.Visible = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reads one live value by key and reports whether the key was recognised. Keys the base class
    ''' knows are answered there first. Unlike the stored list, defaults are not filtered out here:
    ''' Maximum 100 still yields "100". Booleans use PD_WinTypeMgr.getBoolName, and any other key
    ''' sets value to an empty string and returns False.
    ''' </summary>
    Public Overrides Function getDynamicPropertyValue(ByVal name As String, ByVal args As String, ByRef value As String) As Boolean
        If MyBase.getDynamicPropertyValue(name, args, value) = True Then
            Return True
        End If

        Dim ctrl As NumericUpDown = m_control
        ' With no bound control the method returns False before any NumericUpDown key is examined.
        If IsNothing(ctrl) Then Return False
        If StrComp(name, "BorderStyle") = 0 Then
            value = PD_WinTypeMgr.getBorderStyleName(ctrl.BorderStyle)
            Return True
        ElseIf StrComp(name, "DecPlaces") = 0 Then
            value = CStr(ctrl.DecimalPlaces)
            Return True
        ElseIf StrComp(name, "Hex") = 0 Then
            value = PD_WinTypeMgr.getBoolName(ctrl.Hexadecimal)
            Return True
        ElseIf StrComp(name, "Inc") = 0 Then
            value = CStr(ctrl.Increment)
            Return True
        ElseIf StrComp(name, "Max") = 0 Then
            value = CStr(ctrl.Maximum)
            Return True
        ElseIf StrComp(name, "Min") = 0 Then
            value = CStr(ctrl.Minimum)
            Return True
        ElseIf StrComp(name, "ReadOnly") = 0 Then
            value = PD_WinTypeMgr.getBoolName(ctrl.ReadOnly)
            Return True
        ElseIf StrComp(name, "TextAlign") = 0 Then
            value = PD_WinTypeMgr.getTextAlignName(ctrl.TextAlign)
            Return True
        ElseIf StrComp(name, "Thousands") = 0 Then
            value = PD_WinTypeMgr.getBoolName(ctrl.ThousandsSeparator)
            Return True
        ElseIf StrComp(name, "UpDownAlign") = 0 Then
            value = PD_WinTypeMgr.getUpDownAlignName(ctrl.UpDownAlign)
            Return True
        ElseIf StrComp(name, "Value") = 0 Then
            value = CStr(ctrl.Value)
            Return True
        End If
        value = ""
        Return False
    End Function

    ''' <summary>
    ''' Writes one live value by key, returning True only when a NumericUpDown key was applied. Keys
    ''' the base class handles return through it first. Any exception from parsing or a control
    ''' setter is caught and reported as False; for example, a negative "DecPlaces" makes the
    ''' DecimalPlaces setter throw.
    ''' </summary>
    Public Overrides Function setDynamicPropertyValue(ByVal name As String, ByVal args As String, ByVal value As String) As Boolean
        If MyBase.setDynamicPropertyValue(name, args, value) = True Then
            Return True
        End If

        Dim min, max, val As Single
        Dim ctrl As NumericUpDown = m_control
        If IsNothing(ctrl) Then Return False
        Try
            If StrComp(name, "BorderStyle") = 0 Then
                ctrl.BorderStyle = PD_WinTypeMgr.getBorderStyleFromName(value)
                Return True
            ElseIf StrComp(name, "DecPlaces") = 0 Then
                ctrl.DecimalPlaces = PD_WinTypeMgr.strToInt(value)
                Return True
            ElseIf StrComp(name, "Hex") = 0 Then
                ctrl.Hexadecimal = PD_WinTypeMgr.getBoolFromName(value)
                Return True
            ElseIf StrComp(name, "Inc") = 0 Then
                ctrl.Increment = CDec(PD_WinTypeMgr.strToSingle(value))
                Return True
            ElseIf StrComp(name, "Max") = 0 Then
                ' Setting Max also adjusts Minimum and Value so the three stay consistent. With
                ' Minimum 10, Value 50 and a new Max of "5", min becomes 5 and val becomes 5, so
                ' the control ends with Minimum 5, Maximum 5 and Value 5.
                val = CSng(ctrl.Value)
                min = CSng(ctrl.Minimum)
                max = PD_WinTypeMgr.strToSingle(value)
                If min > max Then min = max
                If val < min Then
                    val = min
                ElseIf val > max Then
                    val = max
                End If
                ' Minimum, then Maximum, then Value is the order that keeps the range valid at
                ' each step, since min and max were already reconciled and val lies between them.
                ctrl.Minimum = CDec(min)
                ctrl.Maximum = CDec(max)
                ctrl.Value = CDec(val)
                Return True
            ElseIf StrComp(name, "Min") = 0 Then
                ' The mirror case for Min: a new minimum above the current maximum raises max to
                ' match. With Maximum 100 and Value 40, a Min of "150" leaves the control at
                ' Minimum 150, Maximum 150 and Value 150.
                val = CSng(ctrl.Value)
                max = CSng(ctrl.Maximum)
                min = PD_WinTypeMgr.strToSingle(value)
                If min > max Then max = min
                If val < min Then
                    val = min
                ElseIf val > max Then
                    val = max
                End If
                ctrl.Minimum = CDec(min)
                ctrl.Maximum = CDec(max)
                ctrl.Value = CDec(val)
                Return True
            ElseIf StrComp(name, "ReadOnly") = 0 Then
                ctrl.ReadOnly = PD_WinTypeMgr.getBoolFromName(value)
                Return True
            ElseIf StrComp(name, "TextAlign") = 0 Then
                ctrl.TextAlign = PD_WinTypeMgr.getTextAlignFromName(value)
                Return True
            ElseIf StrComp(name, "Thousands") = 0 Then
                ctrl.ThousandsSeparator = PD_WinTypeMgr.getBoolFromName(value)
                Return True
            ElseIf StrComp(name, "UpDownAlign") = 0 Then
                ctrl.UpDownAlign = PD_WinTypeMgr.getUpDownAlignFromName(value)
                Return True
            ElseIf StrComp(name, "Value") = 0 Then
                ' A direct Value write is clamped into the current range rather than being allowed
                ' to throw, so "500" with a range of 0..100 sets 100.
                min = CSng(ctrl.Minimum)
                max = CSng(ctrl.Maximum)
                val = PD_WinTypeMgr.strToSingle(value)
                If val < min Then
                    val = min
                ElseIf val > max Then
                    val = max
                End If
                ctrl.Value = CDec(val)
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    Private Class PD_PropEditWrapper
        Inherits NumericUpDown

        Private m_form As PD_WinForm = Nothing
        Private m_widgetMgr As PD_WidgetMgr = Nothing
        Private m_widget As NumericUpDown = Nothing

        ''' <summary>
        ''' If any argument is Nothing the constructor stops early and all three fields stay
        ''' Nothing. The ByRef parameters are only read, never reassigned.
        ''' </summary>
        Public Sub New(ByRef form As PD_WinForm, ByRef widgetMgr As PD_WidgetMgr, ByRef widget As NumericUpDown)
            MyBase.New()
            If IsNothing(form) Then Return
            If IsNothing(widgetMgr) Then Return
            If IsNothing(widget) Then Return

            Me.m_form = form
            Me.m_widgetMgr = widgetMgr
            Me.m_widget = widget

            Me.ReadOnly = m_widget.ReadOnly
        End Sub

        ' these properties have special custom handlers
        <System.ComponentModel.Browsable(False)> Public Overloads Property AccessibleDescription() As String
            Get
                Return m_widget.AccessibleDescription
            End Get
            Set(ByVal value As String)
                ' Hidden pass-through: the write reaches the widget directly, with no before/after
                ' record and no form refresh. The other Browsable(False) members below behave the
                ' same way.
                m_widget.AccessibleDescription = value
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> Public Overloads Property AccessibleName() As String
            Get
                Return m_widget.AccessibleName
            End Get
            Set(ByVal value As String)
                m_widget.AccessibleName = value
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> Public Overloads Property AccessibleRole() As String
            Get
                ' The role is exposed to the grid as a string; CStr of the enum gives its numeric
                ' value, and the setter converts back with CInt, so a non-numeric string raises an
                ' InvalidCastException.
                Return CStr(m_widget.AccessibleRole)
            End Get
            Set(ByVal value As String)
                m_widget.AccessibleRole = CInt(value)
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> Public Overloads Property AllowDrop() As Boolean
            Get
                Return m_widget.AllowDrop
            End Get
            Set(ByVal value As Boolean)
                m_widget.AllowDrop = value
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> Public Overloads Property Anchor() As AnchorStyles
            Get
                Return m_widget.Anchor
            End Get
            Set(ByVal value As AnchorStyles)
                m_widget.Anchor = value
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property BackColor() As Color
            Get
                Return m_widget.BackColor
            End Get
            Set(ByVal value As Color)
                ' The change-recording pattern used by the visible setters: only a real change is
                ' handled, so re-picking the same colour records nothing. The before value is
                ' taken from the manager's "BackColor" key, the widget is changed, the after value
                ' is read the same way, and both are recorded under the widget's name (passed as
                ' both old and new name) with a count of one filled entry.
                If m_widget.BackColor.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "BackColor"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widget.BackColor = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property BackgroundImage() As Image
            Get
                Return m_widget.BackgroundImage
            End Get
            Set(ByVal value As Image)
                ' The image is recorded by its index in the form's image store rather than as a
                ' string read back from the manager: an existing index is reused, and a result
                ' below 0 means the image is added and gets a new one.
                Dim imgHandle As Integer
                ' Is compares references, so assigning a different Image object with identical
                ' pixels still counts as a change.
                If Not (m_widget.BackgroundImage Is value) Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "BackgroundImage"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widget.BackgroundImage = value
                    imgHandle = m_form.getImageHandleFromImageDepository(value)
                    If imgHandle < 0 Then
                        imgHandle = m_form.addImageToImageDepository(value)
                    End If
                    valAfter(0) = CStr(PD_WinTypeMgr.strToInt(CStr(imgHandle)))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property BorderStyle() As BorderStyle
            Get
                Return m_widget.BorderStyle
            End Get
            Set(ByVal value As BorderStyle)
                ' Records under the same "BorderStyle" key that setControl and the dynamic
                ' property methods use, so the before and after strings are border style names.
                If m_widget.BorderStyle.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "BorderStyle"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widget.BorderStyle = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> Public Overloads Property CausesValidation() As Boolean
            Get
                Return m_widget.CausesValidation
            End Get
            Set(ByVal value As Boolean)
                m_widget.CausesValidation = value
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> Public Overloads Property ContextMenu() As ContextMenu
            Get
                Return m_widget.ContextMenu
            End Get
            Set(ByVal value As ContextMenu)
                m_widget.ContextMenu = value
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property Cursor() As Cursor
            Get
                Return m_widget.Cursor
            End Get
            Set(ByVal value As Cursor)
                ' Cursor changes follow the BackColor pattern under the "Cursor" key.
                If m_widget.Cursor.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "Cursor"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widget.Cursor = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> Public Overloads Property DataBindings() As ControlBindingsCollection
            Get
                Return m_widget.DataBindings
            End Get
            Set(ByVal value As ControlBindingsCollection)
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property DecimalPlaces() As Integer
            Get
                Return m_widget.DecimalPlaces
            End Get
            Set(ByVal value As Integer)
                If m_widget.DecimalPlaces.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    ' The grid shows DecimalPlaces, but the value is recorded under the manager's
                    ' "DecPlaces" key, because that is the name getDynamicPropertyValue
                    ' understands.
                    propList(0) = "DecPlaces"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widget.DecimalPlaces = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property Dock() As DockStyle
            Get
                Return m_widget.Dock
            End Get
            Set(ByVal value As DockStyle)
                ' Docking can move and resize the widget, so position and size are recorded along
                ' with Dock. Five keys are captured before and after, and the count 5 matches the
                ' number of filled slots.
                If m_widget.Dock.Equals(value) = False Then
                    Dim propList(5) As String
                    Dim valBefore(5) As String
                    Dim valAfter(5) As String
                    propList(0) = "Dock"
                    propList(1) = "PosX"
                    propList(2) = "PosY"
                    propList(3) = "SizeX"
                    propList(4) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widgetMgr.getDynamicPropertyValue(propList(1), Nothing, valBefore(1))
                    m_widgetMgr.getDynamicPropertyValue(propList(2), Nothing, valBefore(2))
                    m_widgetMgr.getDynamicPropertyValue(propList(3), Nothing, valBefore(3))
                    m_widgetMgr.getDynamicPropertyValue(propList(4), Nothing, valBefore(4))
                    m_widget.Dock = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_widgetMgr.getDynamicPropertyValue(propList(1), Nothing, valAfter(1))
                    m_widgetMgr.getDynamicPropertyValue(propList(2), Nothing, valAfter(2))
                    m_widgetMgr.getDynamicPropertyValue(propList(3), Nothing, valAfter(3))
                    m_widgetMgr.getDynamicPropertyValue(propList(4), Nothing, valAfter(4))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 5)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property Enabled() As Boolean
            Get
                ' Enabled state is read through PD_WidgetMgr.isEnabledControl, not
                ' m_widget.Enabled, and the getter and setter both use that helper.
                Return PD_WidgetMgr.isEnabledControl(m_widget)
            End Get
            Set(ByVal value As Boolean)
                If PD_WidgetMgr.isEnabledControl(m_widget).Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "Enabled"
                    ' The before and after strings are built here as "TRUE" or "FALSE" from the
                    ' helper rather than taken from the manager; the after value is read back
                    ' after setEnabledControlStr, so it reflects what the helper actually applied.
                    If PD_WidgetMgr.isEnabledControl(m_widget) = True Then
                        valBefore(0) = "TRUE"
                    Else
                        valBefore(0) = "FALSE"
                    End If
                    PD_WidgetMgr.setEnabledControlStr(m_widget, value)
                    If PD_WidgetMgr.isEnabledControl(m_widget) = True Then
                        valAfter(0) = "TRUE"
                    Else
                        valAfter(0) = "FALSE"
                    End If
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property Font() As Font
            Get
                Return m_widget.Font
            End Get
            Set(ByVal value As Font)
                ' Font and ForeColor changes follow the BackColor pattern under their own keys.
                If m_widget.Font.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "Font"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widget.Font = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property ForeColor() As Color
            Get
                Return m_widget.ForeColor
            End Get
            Set(ByVal value As Color)
                If m_widget.ForeColor.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "ForeColor"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widget.ForeColor = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property Hexadecimal() As Boolean
            Get
                Return m_widget.Hexadecimal
            End Get
            Set(ByVal value As Boolean)
                If m_widget.Hexadecimal.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    ' Recorded under the manager's "Hex" key, the name used in the stored property
                    ' list.
                    propList(0) = "Hex"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widget.Hexadecimal = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> Public Overloads Property ImeMode() As ImeMode
            Get
                Return m_widget.ImeMode
            End Get
            Set(ByVal value As ImeMode)
                m_widget.ImeMode = value
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property Increment() As Decimal
            Get
                Return m_widget.Increment
            End Get
            Set(ByVal value As Decimal)
                If m_widget.Increment.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    ' Recorded under "Inc", the manager's key for Increment.
                    propList(0) = "Inc"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widget.Increment = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> Public Overloads Property InterceptArrowKeys() As Boolean
            Get
                Return m_widget.InterceptArrowKeys
            End Get
            Set(ByVal value As Boolean)
                m_widget.InterceptArrowKeys = value
            End Set
        End Property
        ''' <summary>
        ''' A move changes both coordinates, so PosX and PosY are captured before and after and
        ''' recorded as two entries.
        ''' </summary>
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property Location() As Point
            Get
                Return m_widget.Location
            End Get
            Set(ByVal value As Point)
                If m_widget.Location.Equals(value) = False Then
                    Dim propList(2) As String
                    Dim valBefore(2) As String
                    Dim valAfter(1) As String
                    propList(0) = "PosX"
                    propList(1) = "PosY"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widgetMgr.getDynamicPropertyValue(propList(1), Nothing, valBefore(1))
                    m_widget.Location = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_widgetMgr.getDynamicPropertyValue(propList(1), Nothing, valAfter(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 2)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property Maximum() As Decimal
            Get
                Return m_widget.Maximum
            End Get
            Set(ByVal value As Decimal)
                If m_widget.Maximum.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "Max"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    ' The widget's own Maximum setter handles any effect on Minimum and Value.
                    ' Only the "Max" key is captured before and after.
                    m_widget.Maximum = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property Minimum() As Decimal
            Get
                Return m_widget.Minimum
            End Get
            Set(ByVal value As Decimal)
                If m_widget.Minimum.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "Min"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    ' As with Maximum, the widget's Minimum setter is relied on for range
                    ' adjustments, and only "Min" is recorded.
                    m_widget.Minimum = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), System.ComponentModel.Category("Design"), System.ComponentModel.Description("The unique name of the UI component"), AlwaysVisible()> Public Overloads Property Name() As String
            Get
                Return m_widget.Name
            End Get
            Set(ByVal value As String)
                ' A rename is applied only when checkValidNewControlName accepts the new name for
                ' this form; otherwise the setter returns with nothing changed.
                If m_widget.Name.Equals(value) = False Then
                    If PD_WidgetMgr.checkValidNewControlName(value, m_widget, m_form, True) = False Then Return
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "Name"
                    valBefore(0) = m_widget.Name
                    m_widget.Name = value
                    valAfter(0) = value
                    ' Unlike the other setters, the old and new names are passed as the two name
                    ' arguments, and the values come straight from the names rather than from the
                    ' manager.
                    m_form.addEditPropCommand(valBefore(0), valAfter(0), propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property [ReadOnly]() As Boolean
            Get
                Return m_widget.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                If m_widget.ReadOnly.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "ReadOnly"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    ' Changes the designed widget's ReadOnly flag and records it under the
                    ' "ReadOnly" key.
                    m_widget.ReadOnly = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> Public Overloads Property RightToLeft() As RightToLeft
            Get
                Return m_widget.RightToLeft
            End Get
            Set(ByVal value As RightToLeft)
                m_widget.RightToLeft = value
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property Size() As Size
            Get
                Return m_widget.Size
            End Get
            Set(ByVal value As Size)
                ' Resizing records SizeX and SizeY together, as two entries, in the same way
                ' Location records position.
                If m_widget.Size.Equals(value) = False Then
                    Dim propList(2) As String
                    Dim valBefore(2) As String
                    Dim valAfter(1) As String
                    propList(0) = "SizeX"
                    propList(1) = "SizeY"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widgetMgr.getDynamicPropertyValue(propList(1), Nothing, valBefore(1))
                    m_widget.Size = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_widgetMgr.getDynamicPropertyValue(propList(1), Nothing, valAfter(1))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 2)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property TabIndex() As Integer
            Get
                Return m_widget.TabIndex
            End Get
            Set(ByVal value As Integer)
                ' TabIndex and Text follow the BackColor pattern under keys of the same name.
                If m_widget.TabIndex.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "TabIndex"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widget.TabIndex = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> Public Overloads Property TabStop() As Boolean
            Get
                Return m_widget.TabStop
            End Get
            Set(ByVal value As Boolean)
                m_widget.TabStop = value
            End Set
        End Property
        <System.ComponentModel.Browsable(False)> Public Overloads Property Tag() As Object
            Get
                Return m_widget.Tag
            End Get
            Set(ByVal value As Object)
                m_widget.Tag = value
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property Text() As String
            Get
                Return m_widget.Text
            End Get
            Set(ByVal value As String)
                If m_widget.Text.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "Text"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widget.Text = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property TextAlign() As ContentAlignment
            Get
                ' The grid edits a ContentAlignment while the widget holds a HorizontalAlignment,
                ' so PD_WinTypeMgr converts in both directions.
                Return PD_WinTypeMgr.getContentAlignFromTextAlign(m_widget.TextAlign)
            End Get
            Set(ByVal value As ContentAlignment)
                Dim align As HorizontalAlignment = PD_WinTypeMgr.getTextAlignFromContentAlign(value)
                ' The check is made on the converted alignment, so choosing a ContentAlignment
                ' that maps to the widget's current HorizontalAlignment records nothing.
                If m_widget.TextAlign.Equals(align) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "TextAlign"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widget.TextAlign = align
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property ThousandsSeparator() As Boolean
            Get
                Return m_widget.ThousandsSeparator
            End Get
            Set(ByVal value As Boolean)
                If m_widget.ThousandsSeparator.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    ' Recorded under the short "Thousands" key used throughout the manager.
                    propList(0) = "Thousands"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widget.ThousandsSeparator = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        ''' <summary>
        ''' The tool tip is not a widget property: it is read and written only through the manager's
        ''' "ToolTip" dynamic key. The setter skips unchanged text by StrComp, writes through
        ''' setDynamicPropertyValue, and records the requested string as the after value instead of
        ''' reading it back.
        ''' </summary>
        <System.ComponentModel.Browsable(True), AlwaysVisible(), System.ComponentModel.Category("Behavior"), System.ComponentModel.Description("The tool tip text that appears when the mouse hovers over the UI component")> Public Overloads Property ToolTip() As String
            Get
                Dim tipText As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, tipText)
                Return tipText
            End Get
            Set(ByVal value As String)
                Dim tipText As String
                m_widgetMgr.getDynamicPropertyValue("ToolTip", Nothing, tipText)
                If StrComp(tipText, value) = 0 Then
                    Exit Property
                End If
                Dim propList(1) As String
                Dim valBefore(1) As String
                Dim valAfter(1) As String
                propList(0) = "ToolTip"
                valBefore(0) = tipText
                m_widgetMgr.setDynamicPropertyValue("ToolTip", Nothing, value)
                valAfter(0) = value
                m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                m_form.Refresh()
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property UpDownAlign() As LeftRightAlignment
            Get
                Return m_widget.UpDownAlign
            End Get
            Set(ByVal value As LeftRightAlignment)
                If m_widget.UpDownAlign.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "UpDownAlign"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    ' UpDownAlign changes follow the BackColor pattern under the "UpDownAlign"
                    ' key.
                    m_widget.UpDownAlign = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property Value() As Decimal
            Get
                Return m_widget.Value
            End Get
            Set(ByVal value As Decimal)
                ' An out-of-range value makes the widget's Value setter throw before
                ' addEditPropCommand runs, so nothing is recorded for it; unlike
                ' setDynamicPropertyValue, no clamping happens here.
                If m_widget.Value.Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "Value"
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valBefore(0))
                    m_widget.Value = value
                    m_widgetMgr.getDynamicPropertyValue(propList(0), Nothing, valAfter(0))
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
        <System.ComponentModel.Browsable(True), AlwaysVisible()> Public Overloads Property Visible() As Boolean
            Get
                ' Visibility mirrors Enabled: it is read and set through PD_WidgetMgr helpers, and
                ' the "TRUE"/"FALSE" strings are built from the helper's result before and after
                ' setVisibleControlStr.
                Return PD_WidgetMgr.isVisibleControl(m_widget)
            End Get
            Set(ByVal value As Boolean)
                If PD_WidgetMgr.isVisibleControl(m_widget).Equals(value) = False Then
                    Dim propList(1) As String
                    Dim valBefore(1) As String
                    Dim valAfter(1) As String
                    propList(0) = "Visible"
                    If PD_WidgetMgr.isVisibleControl(m_widget) = True Then
                        valBefore(0) = "TRUE"
                    Else
                        valBefore(0) = "FALSE"
                    End If
                    PD_WidgetMgr.setVisibleControlStr(m_widget, value)
                    If PD_WidgetMgr.isVisibleControl(m_widget) = True Then
                        valAfter(0) = "TRUE"
                    Else
                        valAfter(0) = "FALSE"
                    End If
                    m_form.addEditPropCommand(m_widget.Name, m_widget.Name, propList, valBefore, valAfter, 1)
                    m_form.Refresh()
                End If
            End Set
        End Property
    End Class

End Class
