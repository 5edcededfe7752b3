' Editor dialog that shows one row of controls per data port (id, name, type, value, a browse
' button and a hidden description box) and marks in red any entry that differs from the value it
' was first given. A caller sets the row count with setNumRows, which builds the rows through
' init, then fills each row with the set* methods, registers an update delegate and shows the form
' with showWidget; the get* methods read the edited rows back. Clicking a control of a row makes
' it the current row, and showArgDesc moves that row's hidden description into the shared
' TextBox_Desc, while leaving or editing controls runs checkModified to recolour. The browse
' button opens the chooser picked by the row's browser list type (files, folders, components,
' forms, events, UI components, colours or fonts) and writes the choice into the row's value box.
' OK and Update call the update delegate, and the opacity track bar sets the form's opacity and
' can pass it to a save delegate.
Partial Public Class VP_DataPortPanel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One component offered by the component browser; type is tested against a row's filter in
    ''' browseComponents, and name, type and desc fill the three list columns.
    ''' </summary>
    Protected Structure CompEntry
        Public name As String
        Public type As String
        Public desc As String
    End Structure

    ''' <summary>
    ''' Builds only the fixed parts of the form; the per-port rows are created later, when
    ''' setNumRows calls init.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Mono measures the default font wider than the AutoScaleBaseSize the form was designed with
        ' and would widen the form at its first show, while resized() lays it out at the design sizes.
        Me.AutoScale = False

        'Add any initialization after the InitializeComponent() call

        Dim toolTip As Object = New System.Windows.Forms.ToolTip

        ' Until setNumRows runs, m_numRows stays 0, so every handler that indexes the row arrays
        ' leaves before touching them.
        m_initialized = False

        m_numRows = 0
        ' -1 means the ports are not split into inputs and outputs, so init adds no section
        ' headings.
        m_numInRows = -1
        m_numWinForms = 0
        m_winForms = Nothing
        m_numCompEntries = 0
        m_compEntries = Nothing

        ' Enter triggers OK and Escape triggers Cancel.
        Me.AcceptButton = Button_OK
        Me.CancelButton = Button_Cancel

        ' -1 means no row is current; showArgDesc, DescTextBoxClick and leaveControl test for it
        ' before indexing the row arrays.
        m_curDescIndex = -1

        m_updateEventHandler = Nothing
        m_getSavedOpacityFunc = Nothing
        m_saveOpacityEventHandler = Nothing

        ' The tip mentions the right-click menu that TrackBar_Opacity_Click opens to save the
        ' setting.
        toolTip = New System.Windows.Forms.ToolTip
        If Not IsNothing(toolTip) Then
            toolTip.SetToolTip(Me.TrackBar_Opacity, "Slide to adjust opacity. " & vbCrLf & "Right click to save opacity setting.")
        End If

        ' The track bar works in hundredths of opacity, so 1 maps to 100; setGetSaveOpacityFunc
        ' may replace this with a saved value later.
        Me.Opacity = 1
        TrackBar_Opacity.Value = CInt(Me.Opacity * 100)

        ' The percentage label is shown only while the bar is being dragged;
        ' TrackBar_Opacity_Scroll shows it and TrackBar_Opacity_MouseUp hides it.
        Label_Opacity.Visible = False

        ' The opacity controls are placed from the form's current size so they sit at its
        ' bottom-right corner.
        Call repositionOpacityControls()

        m_formCallbackObj = Nothing

        ' TextBox_Desc is the single visible description box; leaving it lets leaveControl
        ' recolour the current row, and a click on it goes to showArgDesc, which saves its text to
        ' the current row but matches no row, so the current row stays the same.
        AddHandler TextBox_Desc.Leave, AddressOf Me.leaveControl
        AddHandler TextBox_Desc.Click, AddressOf Me.showArgDesc
    End Sub

#Region "Data Port Form Code"

    ''' <summary>
    ''' Design sizes; resized measures how far the form has grown from DEF_WIN_WIDTH and
    ''' DEF_WIN_HEIGHT and adds that growth to the panel and value column.
    ''' </summary>
    Private Const DEF_WIN_WIDTH As Integer = 474
    Private Const DEF_WIN_HEIGHT As Integer = 258
    Private Const DEF_PANEL_WIDTH As Integer = 454
    ''' <summary>
    ''' Panel height at the design window height; resized adds the height growth to it.
    ''' </summary>
    Private Const DEL_PANEL_HEIGHT As Integer = 160
    Private Const DEF_VALUE_SIZE As Integer = 199

    ' flag to indicate if form has been initialized
    Private m_initialized As Boolean

    ' boolean to indicate if descriptions have been modified
    Private m_descModified() As Boolean

    ' array of window forms
    Private m_numWinForms As Integer
    ''' <summary>
    ''' Filled by addWinForm; the array keeps one spare slot, so only the first m_numWinForms
    ''' entries are read.
    ''' </summary>
    Private m_winForms() As obvafen.PD_WinForm

    ' array of components
    Private m_numCompEntries As Integer
    ''' <summary>
    ''' Filled by addCompEntry with the same spare slot; only the first m_numCompEntries entries are
    ''' read by browseComponents.
    ''' </summary>
    Private m_compEntries() As CompEntry

    ' array of port names
    Private m_portIDTextBoxes() As TextBox
    ''' <summary>
    ''' Every per-row array below is sized together by setNumRows and indexed by row number from 0
    ''' to m_numRows - 1.
    ''' </summary>
    Private m_nameTextBoxes() As TextBox

    ' array of port types
    Private m_typeCombos() As ComboBox

    ' array of port values
    Private m_valueTextBoxes() As TextBox
    ''' <summary>
    ''' Each value combo sits at the same position as the value text box; addComboVarValue hides the
    ''' text box and shows the combo.
    ''' </summary>
    Private m_valueCombos() As ComboBox
    ''' <summary>
    ''' When true and the row's combo has items, getVarValue and checkModified read the combo's text
    ''' instead of the text box.
    ''' </summary>
    Private m_useComboValues() As Boolean

    ' array of browser buttons
    Private m_browserButtons() As Button

    ' array of port descriptions
    Private m_descTextBoxes() As TextBox

    ' the type of browser for the port
    Private m_browserListType() As Integer
    ''' <summary>
    ''' m_browserListType holds -2 for no browser (button disabled), -1 for a menu of browsers, or 0
    ''' to 8 to open one browser directly; m_browserListFilter narrows the component and UI
    ''' component browsers, and Nothing lists everything.
    ''' </summary>
    Private m_browserListFilter() As String

    ' the current index of the description that is displayed 
    Private m_curDescIndex As Integer

    ' number of rows in argument editor
    Private m_numRows As Integer

    ' if non-negative indicates that port is split between input args and output args
    ' value is number of input rows, and also index of first output row
    Private m_numInRows As Integer

    ' This delegate is used to pass the node information between the editor widget
    ' and the node (composite) widget for updating.
    Public Delegate Sub UpdateCompEventHandlerDelegate()
    ''' <summary>
    ''' Without this delegate OK and Update do nothing, and OK does not close the form.
    ''' </summary>
    Private m_updateEventHandler As UpdateCompEventHandlerDelegate

    Public Delegate Function GetSavedOpacityFuncDelegate() As Double
    ''' <summary>
    ''' Read once by setGetSaveOpacityFunc to restore a saved opacity.
    ''' </summary>
    Private m_getSavedOpacityFunc As GetSavedOpacityFuncDelegate

    Public Delegate Sub SaveOpacityEventHandlerDelegate(ByVal opacity As Double)
    ''' <summary>
    ''' Called from the track bar's right-click menu with the form's current opacity.
    ''' </summary>
    Private m_saveOpacityEventHandler As SaveOpacityEventHandlerDelegate

    ' original values in argument port editor
    Private m_initialValues() As String
    ''' <summary>
    ''' Baselines for checkModified: setVarValue and setVarName record them, and Update_Click resets
    ''' the value baselines after an update.
    ''' </summary>
    Private m_initialNames() As String

    ' the index of the last clicked browser button
    Private m_browserClickedIndex As Integer

    ' The form level callback object (will be sent to the low level form's widget callback object)
    Private m_formCallbackObj As VP_CallbackObject

    ''' <summary>
    ''' Builds every row's controls once; m_initialized makes later calls return at once until clear
    ''' resets it, and setNumRows must already have sized the row arrays. Columns take their X and
    ''' width from the header labels, so each control lines up under its heading. Row tops are (j +
    ''' 1) * labelHeight + y, where j counts port rows plus section headings: with labelHeight 20
    ''' and y 25, a split editor puts "Input Ports" at 45 and port row 0 at 65.
    ''' </summary>
    Private Sub init()
        If m_initialized Then
            Exit Sub
        End If

        Dim j As Integer
        Dim labelHeight As Integer
        Dim y As Integer
        Dim nameWidth As Integer
        Dim portIDWidth As Integer
        Dim typeWidth As Integer
        Dim valueWidth As Integer
        Dim browserWidth As Integer
        Dim descWidth As Integer
        Dim portIDX As Integer
        Dim nameX As Integer
        Dim typeX As Integer
        Dim valueX As Integer
        Dim browserX As Integer
        Dim descX As Integer
        Dim label As Label

        labelHeight = Me.Label_Name.Height

        ' Rows start 5 pixels below the header labels' top.
        y = Me.Label_Name.Location.Y + 5

        portIDWidth = Me.Label_PortID.Width
        nameWidth = Me.Label_Name.Width
        typeWidth = Me.Label_Type.Width
        valueWidth = Me.Label_Value.Width
        browserWidth = Me.Label_Browser.Width
        descWidth = Me.Label_Desc.Width

        portIDX = Me.Label_PortID.Location.X
        nameX = Me.Label_Name.Location.X
        typeX = Me.Label_Type.Location.X
        valueX = Me.Label_Value.Location.X
        browserX = Me.Label_Browser.Location.X
        descX = Me.Label_Desc.Location.X

        Dim k As Integer
        j = 0
        For k = 0 To m_numRows - 1

            ' Section headings are inserted only when the ports are split into inputs and outputs.
            If m_numInRows >= 0 Then

                ' if represents input arguments to node then insert label for that ...
                If k = 0 Then
                    label = New Label
                    label.Location = New Point(portIDX, ((j + 1) * labelHeight + y))
                    ' With zero input rows every row is an output, so the single top heading reads
                    ' "Output Ports"; the k = m_numInRows branch cannot fire then, because k = 0
                    ' already took this branch.
                    If m_numInRows > 0 Then
                        label.Text = "Input Ports"
                    Else
                        label.Text = "Output Ports"
                    End If
                    label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
                    label.TextAlign = ContentAlignment.BottomLeft
                    Me.Panel.Controls.Add(label)
                    ' Advancing j pushes the port row one line below its heading.
                    j = j + 1
                ElseIf k = m_numInRows Then
                    label = New Label
                    label.Location = New Point(portIDX, ((j + 1) * labelHeight + y))
                    label.Text = "Output Ports"
                    label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
                    label.TextAlign = ContentAlignment.BottomLeft
                    Me.Panel.Controls.Add(label)
                    j = j + 1
                End If

            End If

            ' Every control of a row routes Click to showArgDesc, so clicking any of them makes
            ' that row current.
            m_portIDTextBoxes(k) = New TextBox
            m_portIDTextBoxes(k).Location = New Point(portIDX, ((j + 1) * labelHeight + y))
            m_portIDTextBoxes(k).Width = portIDWidth
            m_portIDTextBoxes(k).ReadOnly = True
            AddHandler m_portIDTextBoxes(k).Click, AddressOf Me.showArgDesc
            Me.Panel.Controls.Add(m_portIDTextBoxes(k))


            m_nameTextBoxes(k) = New TextBox
            m_nameTextBoxes(k).Location = New Point(nameX, ((j + 1) * labelHeight + y))
            m_nameTextBoxes(k).Width = nameWidth
            m_nameTextBoxes(k).ReadOnly = True
            AddHandler m_nameTextBoxes(k).Click, AddressOf Me.showArgDesc
            AddHandler m_nameTextBoxes(k).Leave, AddressOf Me.leaveControl
            Me.Panel.Controls.Add(m_nameTextBoxes(k))

            ' DropDownList limits the type to these three items; a change re-decides whether the
            ' browse button is usable.
            m_typeCombos(k) = New ComboBox
            m_typeCombos(k).Location = New Point(typeX, ((j + 1) * labelHeight + y))
            m_typeCombos(k).Width = typeWidth
            m_typeCombos(k).Items.Add("Integer")
            m_typeCombos(k).Items.Add("Float")
            m_typeCombos(k).Items.Add("String")
            m_typeCombos(k).DropDownStyle = ComboBoxStyle.DropDownList
            AddHandler m_typeCombos(k).SelectedIndexChanged, AddressOf Me.typeSelectionChanged
            AddHandler m_typeCombos(k).Click, AddressOf Me.showArgDesc
            Me.Panel.Controls.Add(m_typeCombos(k))

            m_valueTextBoxes(k) = New TextBox
            m_valueTextBoxes(k).Location = New Point(valueX, ((j + 1) * labelHeight + y))
            m_valueTextBoxes(k).Width = valueWidth
            m_valueTextBoxes(k).Visible = True
            ' Multiline lets one value hold several lines, as written by the Ctrl file browse and
            ' the multi-select browsers, which join entries with vbCrLf.
            m_valueTextBoxes(k).Multiline = True
            ' The MouseDown handler also serves double-clicks through e.Clicks.
            AddHandler m_valueTextBoxes(k).MouseDown, AddressOf Me.ValueTextBoxDoubleClick
            AddHandler m_valueTextBoxes(k).Click, AddressOf Me.showArgDesc
            AddHandler m_valueTextBoxes(k).Leave, AddressOf Me.leaveControl
            Me.Panel.Controls.Add(m_valueTextBoxes(k))

            ' Hidden until addComboVarValue gives the row a list of choices; DropDown lets the
            ' user type values not in the list.
            m_valueCombos(k) = New ComboBox
            m_valueCombos(k).Location = New Point(valueX, ((j + 1) * labelHeight + y))
            m_valueCombos(k).Width = valueWidth
            m_valueCombos(k).Visible = False
            m_valueCombos(k).DropDownStyle = ComboBoxStyle.DropDown
            AddHandler m_valueCombos(k).Click, AddressOf Me.showArgDesc
            ' Choosing an item recolours at once through leaveControl; setters that change the
            ' selection detach this handler first.
            AddHandler m_valueCombos(k).SelectedIndexChanged, AddressOf Me.leaveControl
            Me.Panel.Controls.Add(m_valueCombos(k))

            m_useComboValues(k) = False

            m_browserButtons(k) = New Button
            m_browserButtons(k).Location = New Point(browserX, ((j + 1) * labelHeight + y))
            m_browserButtons(k).Width = browserWidth
            m_browserButtons(k).Height = m_nameTextBoxes(k).Height
            m_browserButtons(k).Text = "..."
            m_browserButtons(k).TextAlign = ContentAlignment.MiddleCenter
            ' Browse starts disabled; setVarType, setBrowserListType and typeSelectionChanged
            ' enable it for String rows that have a browser.
            m_browserButtons(k).Enabled = False
            AddHandler m_browserButtons(k).Click, AddressOf Me.browserButtonClick
            Me.Panel.Controls.Add(m_browserButtons(k))

            ' Hidden store for the row's description; only TextBox_Desc is shown, and showArgDesc
            ' copies text between the two.
            m_descTextBoxes(k) = New TextBox
            m_descTextBoxes(k).Visible = False
            m_descTextBoxes(k).Location = New Point(descX, ((j + 1) * labelHeight + y))
            m_descTextBoxes(k).Width = descWidth
            m_descTextBoxes(k).ReadOnly = True
            m_descTextBoxes(k).Multiline = True
            AddHandler m_descTextBoxes(k).MouseDown, AddressOf Me.DescTextBoxClick
            Me.Panel.Controls.Add(m_descTextBoxes(k))

            m_descModified(k) = False

            ' -2 keeps the row without a browser until setBrowserListType is called.
            m_browserListType(k) = -2
            m_browserListFilter(k) = Nothing

            j = j + 1
        Next

        m_initialized = True
    End Sub 'init

    ''' <summary>
    ''' Offsets are from the form's outer size: the label 114 and the bar 70 pixels from the right
    ''' edge.
    ''' </summary>
    Private Sub repositionOpacityControls()
        Me.Label_Opacity.Location = New Point(Me.Size.Width - 114, Me.Size.Height - 56)
        Me.TrackBar_Opacity.Location = New Point(Me.Size.Width - 70, Me.Size.Height - 61)
    End Sub 'repositionOpacityControls

    ''' <summary>
    ''' Growth over the design size is clamped at -100 wide and -30 high, so shrinking further stops
    ''' narrowing the columns. For example, width 574 gives widthDiff 100, a 299-pixel value column
    ''' and a 554-pixel panel; width 300 gives -174, clamped to -100, so a 99-pixel column and a
    ''' 354-pixel panel.
    ''' </summary>
    Private Sub resized(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim widthDiff As Integer
        Dim heightDiff As Integer

        widthDiff = Me.Size.Width - DEF_WIN_WIDTH
        If widthDiff < -100 Then
            widthDiff = -100
        End If
        heightDiff = Me.Size.Height - DEF_WIN_HEIGHT
        If heightDiff < -30 Then
            heightDiff = -30
        End If

        Me.Label_Value.Width = DEF_VALUE_SIZE + widthDiff
        Me.Label_Browser.Left = Me.Label_Value.Left + Me.Label_Value.Width + 2

        Me.Panel.Width = DEF_PANEL_WIDTH + widthDiff
        Me.TextBox_Desc.Width = Me.Panel.Width

        Me.Panel.Height = DEL_PANEL_HEIGHT + heightDiff
        ' The description box overlaps the panel's bottom by 4 pixels, and the buttons sit 5
        ' pixels below it.
        Me.TextBox_Desc.Top = Me.Panel.Top + Me.Panel.Height - 4
        Me.Button_OK.Top = Me.TextBox_Desc.Top + Me.TextBox_Desc.Height + 5
        Me.Button_Update.Top = Me.Button_OK.Top
        Me.Button_Cancel.Top = Me.Button_OK.Top

        ' Update is centred under the panel, with OK to its left and Cancel to its right, 5 pixels
        ' apart.
        Me.Button_Update.Left = ((Me.Panel.Width - Me.Button_Update.Width) / 2) + Me.Panel.Left
        Me.Button_OK.Left = Me.Button_Update.Left - Me.Button_OK.Width - 5
        Me.Button_Cancel.Left = Me.Button_Update.Left + Me.Button_Update.Width + 5

        Dim i As Integer
        ' Before setNumRows m_numRows is 0 and this loop is skipped; the row controls exist once
        ' it is set, because setNumRows calls init.
        For i = 0 To m_numRows - 1
            Me.m_valueTextBoxes(i).Width = Me.Label_Value.Width
            Me.m_valueCombos(i).Width = Me.Label_Value.Width
            Me.m_browserButtons(i).Left = Me.Label_Browser.Left
        Next i

        Call repositionOpacityControls()
    End Sub 'resized

    ''' <summary>
    ''' Runs on every mouse-down in a value box: first makes the row current, then carries on only
    ''' for a left double-click (Clicks &gt; 1), when it opens the value in a larger edit box.
    ''' </summary>
    Private Sub ValueTextBoxDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Call showArgDesc(sender, e)

        If Not (e.Button = MouseButtons.Left) Then
            Exit Sub
        End If

        If e.Clicks <= 1 Then
            Exit Sub
        End If

        If m_numRows = 0 Then
            Exit Sub
        End If

        Dim ndx As Integer
        ndx = -1
        Dim k As Integer
        ' The row is found by comparing the sender's reference with each row's text box.
        For k = 0 To m_numRows - 1
            If sender Is m_valueTextBoxes(k) Then
                ndx = k
            End If
        Next
        If ndx < 0 Then
            Exit Sub
        End If

        Dim editBox As obvafen.PD_EditBox
        Dim result As System.Windows.Forms.DialogResult

        editBox = New obvafen.PD_EditBox
        If IsNothing(editBox) Then
            Exit Sub
        End If

        ' A read-only value opens in viewer mode and is never written back; otherwise OK copies
        ' the edited text in and recolours the row.
        If m_valueTextBoxes(ndx).ReadOnly = True Then
            editBox.setTitle("Data Port Argument Viewer")
            editBox.setText(m_valueTextBoxes(ndx).Text)
            editBox.setReadOnly(True)
            result = editBox.ShowDialog
        Else
            editBox.setTitle("Data Port Argument Editor")
            editBox.setText(m_valueTextBoxes(ndx).Text)
            result = editBox.ShowDialog
            If result = DialogResult.OK Then
                Me.m_valueTextBoxes(ndx).Text = editBox.getText
                checkModified(ndx)
            End If
        End If
    End Sub 'ValueTextBoxDoubleClick

    ''' <summary>
    ''' Mouse-down handler of the hidden description boxes; a left double-click opens the row's
    ''' description in a viewer or editor box, like ValueTextBoxDoubleClick.
    ''' </summary>
    Private Sub DescTextBoxClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not (e.Button = MouseButtons.Left) Then
            Exit Sub
        End If

        If m_numRows = 0 Then
            Exit Sub
        End If

        ' The current row is rechecked before the double-click test, so a single left click also
        ' refreshes its colours.
        If Me.m_curDescIndex >= 0 Then
            checkModified(m_curDescIndex)
        End If

        If e.Clicks <= 1 Then
            Exit Sub
        End If

        Dim ndx As Integer
        ndx = -1
        Dim k As Integer
        For k = 0 To m_numRows - 1
            If sender Is Me.m_descTextBoxes(k) Then
                ndx = k
            End If
        Next
        If ndx < 0 Then
            Exit Sub
        End If

        Dim editBox As obvafen.PD_EditBox
        Dim result As System.Windows.Forms.DialogResult

        editBox = New obvafen.PD_EditBox
        If IsNothing(editBox) Then
            Exit Sub
        End If

        If m_descTextBoxes(ndx).ReadOnly = True Then
            editBox.setTitle("Data Port Description Viewer")
            editBox.setText(m_descTextBoxes(ndx).Text)
            editBox.setReadOnly(True)
            result = editBox.ShowDialog
        Else
            editBox.setTitle("Data Port Description Editor")
            editBox.setText(m_descTextBoxes(ndx).Text)
            result = editBox.ShowDialog
            If result = DialogResult.OK Then
                Me.m_descTextBoxes(ndx).Text = editBox.getText
                checkModified(ndx)
            End If
        End If
    End Sub 'DescTextBoxClick

    ''' <summary>
    ''' Reports whether a combo already holds the exact string; setVarValue uses it to avoid adding
    ''' duplicates, and an empty item reports False.
    ''' </summary>
    Private Function valueComboHasItem(ByVal row As Integer, ByVal item As String) As Boolean
        If Not m_initialized Then
            init()
        End If

        If row >= m_numRows Then
            Return False
        End If

        ' Empty strings never count as present, so setVarValue, whose own test also refuses empty
        ' values, adds no blank item.
        If obvafen.PD_WinFormTools.stringEmpty(item) Then
            Return False
        End If

        Dim itemCount As Integer
        Dim i As Integer
        itemCount = Me.m_valueCombos(row).Items.Count
        For i = 0 To itemCount - 1
            If item = Me.m_valueCombos(row).Items.Item(i) Then
                Return True
            End If
        Next

        Return False
    End Function 'valueComboHasItem

    ''' <summary>
    ''' Forwards a message to the form callback object; nothing is sent without a message or an
    ''' object, and any exception from the callback is caught so a browse carries on.
    ''' </summary>
    Private Sub sendFormCallbackMessage(ByVal mesg As String)
        If IsNothing(mesg) Then
            Exit Sub
        End If
        If IsNothing(m_formCallbackObj) Then
            Exit Sub
        End If
        Try
            m_formCallbackObj.message(mesg)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The open dialog is bracketed by DisableEventHandlers before and DoEvents then
    ''' EnableEventHandlers after, sent to the callback object. With Ctrl held the chosen file is
    ''' appended on a new line, otherwise it replaces the value: a value "a.txt" plus a Ctrl choice
    ''' of "b.txt" becomes "a.txt" &amp; vbCrLf &amp; "b.txt".
    ''' </summary>
    Private Sub browseLoadFiles()
        Dim fileDialog As OpenFileDialog
        fileDialog = New OpenFileDialog
        If IsNothing(fileDialog) Then
            Exit Sub
        End If
        sendFormCallbackMessage("DisableEventHandlers")

        Dim result As System.Windows.Forms.DialogResult = fileDialog.ShowDialog()
        Dim fileName As String

        sendFormCallbackMessage("DoEvents")
        sendFormCallbackMessage("EnableEventHandlers")

        If result = DialogResult.OK Then
            fileName = fileDialog.FileName
            If obvafen.PD_WinFormTools.stringEmpty(fileName) Then
                Exit Sub
            End If

            Dim ctrlKeyDown As Boolean
            ' The Ctrl state is read once the dialog has returned, not when the button was
            ' clicked.
            ctrlKeyDown = PD_NetLayer.NetLayer.virtualKeyIsDown(Keys.ControlKey)
            If ctrlKeyDown = True Then
                Dim argText As String
                argText = Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text
                If obvafen.PD_WinFormTools.stringEmpty(argText) Then
                    Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text = fileName
                    checkModified(Me.m_browserClickedIndex)
                Else
                    argText = argText & vbCrLf & fileName
                    Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text = argText
                    checkModified(Me.m_browserClickedIndex)
                End If
            Else
                Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text = fileName
                checkModified(Me.m_browserClickedIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same bracketing as browseLoadFiles; the chosen save path replaces the value.
    ''' </summary>
    Private Sub browseSaveFiles()
        Dim fileDialog As SaveFileDialog
        fileDialog = New SaveFileDialog
        If IsNothing(fileDialog) Then
            Exit Sub
        End If
        sendFormCallbackMessage("DisableEventHandlers")

        Dim result As System.Windows.Forms.DialogResult = fileDialog.ShowDialog()

        sendFormCallbackMessage("DoEvents")
        sendFormCallbackMessage("EnableEventHandlers")

        If result = DialogResult.OK Then
            Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text = fileDialog.FileName
            checkModified(Me.m_browserClickedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Same bracketing; the selected folder path replaces the value.
    ''' </summary>
    Private Sub browseFolder()
        Dim folderDialog As FolderBrowserDialog
        folderDialog = New FolderBrowserDialog
        If IsNothing(folderDialog) Then
            Exit Sub
        End If
        sendFormCallbackMessage("DisableEventHandlers")

        Dim result As System.Windows.Forms.DialogResult = folderDialog.ShowDialog()

        sendFormCallbackMessage("DoEvents")
        sendFormCallbackMessage("EnableEventHandlers")

        If result = DialogResult.OK Then
            Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text = folderDialog.SelectedPath
            checkModified(Me.m_browserClickedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Lists the registered components that pass the row's filter in three sorted columns and
    ''' preselects the entries already in the value, split by getCollection. On OK with at least one
    ''' selection the selections, joined with vbCrLf, replace the value; Cancel or no selection
    ''' keeps it.
    ''' </summary>
    Private Sub browseComponents()
        Dim filterType As String
        filterType = Me.m_browserListFilter(Me.m_browserClickedIndex)

        Dim compBox As obvafen.PD_WidgetListBox
        compBox = New obvafen.PD_WidgetListBox
        If IsNothing(compBox) Then
            Exit Sub
        End If
        compBox.setThreeColumn("Name", "Type", "Description")
        compBox.setSorting(SortOrder.Ascending)
        ' An empty filter lists every component; otherwise an entry is kept when hasFilterOption
        ' accepts its type for the filter.
        If obvafen.PD_WinFormTools.stringEmpty(filterType) Then
            compBox.setTitle("Component Browser")
            compBox.setText("Select a Component")
        Else
            compBox.setTitle(filterType & " Component Browser")
            compBox.setText("Select a " & filterType & " Component")
        End If

        Dim I As Integer
        Dim ok As Boolean
        If m_numCompEntries > 0 Then
            For I = 0 To m_numCompEntries - 1
                If obvafen.PD_WinFormTools.stringEmpty(filterType) Then
                    ok = True
                ElseIf obvafen.PD_WinFormTools.hasFilterOption(filterType, Me.m_compEntries(I).type) Then
                    ok = True
                Else
                    ok = False
                End If
                If ok Then
                    compBox.addListViewEntry(Me.m_compEntries(I).name, Me.m_compEntries(I).type, Me.m_compEntries(I).desc)
                End If
            Next I
        End If

        Dim selections() As String
        obvafen.PD_WinFormTools.getCollection(Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text, selections)
        Dim count As Integer
        Dim J As Integer
        count = UBound(selections)
        For J = 0 To count - 1
            compBox.addListViewSelection(selections(J))
        Next J

        Dim result As System.Windows.Forms.DialogResult
        result = compBox.ShowDialog
        If result = DialogResult.OK Then
            If compBox.getListViewNumSelections > 0 Then
                ' The joined selections become a multi-line value, which the Multiline value box
                ' can show.
                Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text = compBox.getListViewSelection(vbCrLf)
                checkModified(Me.m_browserClickedIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists the names of the forms added through addWinForm; a selection index below 0 means
    ''' nothing was chosen and the value is kept.
    ''' </summary>
    Private Sub browseWindowsForms()
        Dim winBox As obvafen.PD_CompEditorListBox
        winBox = New obvafen.PD_CompEditorListBox
        If IsNothing(winBox) Then
            Exit Sub
        End If
        winBox.setTitle("Windows Form Browser")
        winBox.setText("Select a Windows Form")
        winBox.setSorted(True)

        Dim I As Integer
        Dim formName As String
        If m_numWinForms > 0 Then
            For I = 0 To m_numWinForms - 1
                ' The form name comes back through getFormName's argument and is added as one list
                ' entry.
                m_winForms(I).getFormName(formName)
                winBox.addListBoxString(formName)
            Next
        End If
        Dim result As System.Windows.Forms.DialogResult
        result = winBox.ShowDialog
        If result = DialogResult.OK Then
            I = winBox.getListBoxSelectionIndex
            If I >= 0 Then
                Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text = winBox.getListBoxSelection
                checkModified(Me.m_browserClickedIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Offers a fixed list of 25 window event names; the chosen name replaces the value.
    ''' </summary>
    Private Sub browseWindowsEvents()
        Dim eventBox As obvafen.PD_CompEditorListBox
        eventBox = New obvafen.PD_CompEditorListBox
        If IsNothing(eventBox) Then
            Exit Sub
        End If
        eventBox.setTitle("Window Event List")
        eventBox.setText("Select a Window Event")
        eventBox.setSorted(True)

        eventBox.addListBoxString("MouseMoveEvent")
        eventBox.addListBoxString("LeftMouseButtonDownEvent")
        eventBox.addListBoxString("LeftMouseButtonUpEvent")
        eventBox.addListBoxString("LeftMouseDblClickEvent")
        eventBox.addListBoxString("MiddleMouseButtonDownEvent")
        eventBox.addListBoxString("MiddleMouseButtonUpEvent")
        eventBox.addListBoxString("RightMouseButtonDownEvent")
        eventBox.addListBoxString("RightMouseButtonUpEvent")
        eventBox.addListBoxString("MouseWheelEvent")
        eventBox.addListBoxString("KeyPressedEvent")
        eventBox.addListBoxString("KeyReleasedEvent")
        eventBox.addListBoxString("SelectionChangedEvent")
        eventBox.addListBoxString("CheckedChangedEvent")
        eventBox.addListBoxString("LinkClickedEvent")
        eventBox.addListBoxString("TimerEvent")
        eventBox.addListBoxString("StateChangedEvent")
        eventBox.addListBoxString("RefreshEvent")
        eventBox.addListBoxString("FormMovedEvent")
        eventBox.addListBoxString("FormResizedEvent")
        eventBox.addListBoxString("FormCloseRequestEvent")
        eventBox.addListBoxString("FormClosedEvent")
        eventBox.addListBoxString("DragDropEvent")
        eventBox.addListBoxString("DragDropEventResult")
        eventBox.addListBoxString("ContextMenuEvent")
        eventBox.addListBoxString("CustomEvent")

        Dim result As System.Windows.Forms.DialogResult
        result = eventBox.ShowDialog
        If result = DialogResult.OK Then
            Dim I As Integer
            I = eventBox.getListBoxSelectionIndex
            If I >= 0 Then
                Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text = eventBox.getListBoxSelection
                checkModified(Me.m_browserClickedIndex)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Like browseComponents, but the entries come from each registered form through getWidgetList
    ''' with the row's filter, and the third column shows the form.
    ''' </summary>
    Private Sub browseWidgets()
        Dim filterType As String
        filterType = Me.m_browserListFilter(Me.m_browserClickedIndex)

        Dim compBox As obvafen.PD_WidgetListBox
        compBox = New obvafen.PD_WidgetListBox
        If IsNothing(compBox) Then
            Exit Sub
        End If
        compBox.setThreeColumn("Name", "Type", "Form")
        If obvafen.PD_WinFormTools.stringEmpty(filterType) Then
            compBox.setTitle("UI Component Browser")
            compBox.setText("Select a UI Component")
        Else
            compBox.setTitle(filterType & " UI Component Browser")
            compBox.setText("Select a " & filterType & " UI Component")
        End If
        compBox.setSorting(SortOrder.Ascending)

        Dim I As Integer
        Dim widgetName() As Integer
        If m_numWinForms > 0 Then
            For I = 0 To m_numWinForms - 1
                ' widgetName is recreated for each form with its first element set to -1 before
                ' the form adds its entries to compBox.
                ReDim widgetName(1)
                widgetName(0) = -1
                m_winForms(I).getWidgetList(widgetName, compBox, True, filterType)
            Next I
        End If

        Dim selections() As String
        obvafen.PD_WinFormTools.getCollection(Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text, selections)
        Dim count As Integer
        Dim J As Integer
        count = UBound(selections)
        For J = 0 To count - 1
            compBox.addListViewSelection(selections(J))
        Next J

        Dim result As System.Windows.Forms.DialogResult
        result = compBox.ShowDialog
        If result = DialogResult.OK Then
            If compBox.getListViewNumSelections > 0 Then
                Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text = compBox.getListViewSelection(vbCrLf)
                checkModified(Me.m_browserClickedIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns Color.ToString output such as "Color [Red]" into "Red" by dropping the 7-character
    ''' prefix and the closing bracket; an ARGB colour gives "A=255, R=1, G=2, B=3". Strings shorter
    ''' than 7 characters or without that prefix are returned unchanged.
    ''' </summary>
    Private Function getColorName(ByVal c As Color) As String
        If IsNothing(c) Then
            Return Nothing
        End If
        Dim result As String
        Dim s As String
        Dim I As Integer
        Dim len As Integer
        s = c.ToString
        len = s.Length
        If len < 7 Then
            Return s
        End If
        For I = 0 To 6
            result = result & s.Chars(I)
        Next I
        ' For "Color [Red]", length 11, the loop below copies characters 7 to 9, which gives
        ' "Red".
        If StrComp(result, "Color [") <> 0 Then
            Return s
        End If
        result = Nothing
        For I = 7 To len - 2
            result = result & s.Chars(I)
        Next I
        Return result
    End Function

    ''' <summary>
    ''' Seeds the colour dialog from the current value through getColorFromName and writes the
    ''' result back as a name from getColorName.
    ''' </summary>
    Private Sub browseColors()
        Dim colorDialog As ColorDialog
        colorDialog = New ColorDialog
        If IsNothing(colorDialog) Then
            Exit Sub
        End If
        colorDialog.Color = obvafen.PD_WinTypeMgr.getColorFromName(Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text)
        Dim result As System.Windows.Forms.DialogResult
        result = colorDialog.ShowDialog
        If result = DialogResult.OK Then
            Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text = getColorName(colorDialog.Color)
            checkModified(Me.m_browserClickedIndex)
        End If
    End Sub

    ''' <summary>
    ''' FontFamily.ToString gives text like "[FontFamily: Name=Arial]"; the part after the first "="
    ''' is kept and a trailing "]" dropped, giving "Arial". Text without "=" is listed as it is.
    ''' </summary>
    Private Sub browseFonts()
        Dim fontFamilyBox As obvafen.PD_CompEditorListBox
        fontFamilyBox = New obvafen.PD_CompEditorListBox
        If IsNothing(fontFamilyBox) Then
            Exit Sub
        End If
        fontFamilyBox.setTitle("Font Families List")
        fontFamilyBox.setText("Select a Font Family")
        fontFamilyBox.setSorted(True)

        Dim fontFamilies() As FontFamily
        fontFamilies = FontFamily.Families
        Dim family As FontFamily
        For Each family In fontFamilies
            Dim str As String
            str = family.ToString
            Dim index As Integer
            index = -1
            Dim len As Integer
            len = str.Length - 1
            Dim i As Integer
            For i = 0 To len
                ' index keeps the position of the first "=" only.
                If StrComp(str.Chars(i), "=") = 0 Then
                    If index < 0 Then
                        index = i
                    End If
                End If
            Next
            If index >= 0 Then
                If StrComp(str.Chars(len), "]") = 0 Then
                    str = str.Substring(0, len)
                End If
                str = str.Substring(index + 1)
            End If
            fontFamilyBox.addListBoxString(str)
        Next

        Dim result As System.Windows.Forms.DialogResult
        result = fontFamilyBox.ShowDialog
        If result = DialogResult.OK Then
            Dim i As Integer
            i = fontFamilyBox.getListBoxSelectionIndex
            If i >= 0 Then
                Me.m_valueTextBoxes(Me.m_browserClickedIndex).Text = fontFamilyBox.getListBoxSelection
                checkModified(Me.m_browserClickedIndex)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Dispatches on the menu item's text, which must match the texts built in browserButtonClick
    ''' exactly; an unknown text does nothing. It runs for real menu clicks and for direct calls
    ''' from browserButtonClick.
    ''' </summary>
    Private Sub browserSelectionListClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim item As MenuItem

        item = CType(sender, MenuItem)

        If StrComp(item.Text, "File Browser") = 0 Then
            browseLoadFiles()
        ElseIf StrComp(item.Text, "Save File Browser") = 0 Then
            browseSaveFiles()
        ElseIf StrComp(item.Text, "Folder Browser") = 0 Then
            browseFolder()
        ElseIf StrComp(item.Text, "Component Browser") = 0 Then
            browseComponents()
        ElseIf StrComp(item.Text, "Window Forms Browser") = 0 Then
            browseWindowsForms()
        ElseIf StrComp(item.Text, "Windows Event List") = 0 Then
            browseWindowsEvents()
        ElseIf StrComp(item.Text, "UI Component Browser") = 0 Then
            browseWidgets()
        ElseIf StrComp(item.Text, "Color Browser") = 0 Then
            browseColors()
        ElseIf StrComp(item.Text, "Font Families Browser") = 0 Then
            browseFonts()
        End If

    End Sub

    ''' <summary>
    ''' Makes the row current, finds the row whose button was clicked and records it in
    ''' m_browserClickedIndex, which every browse method writes into. Type -1 shows a menu of the
    ''' browsers at the button; 0 to 8 opens that browser directly; -2 does nothing.
    ''' </summary>
    Private Sub browserButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Call showArgDesc(sender, e)

        If m_numRows = 0 Then
            Exit Sub
        End If

        ' find the row that was selected
        Dim ndx As Integer
        Dim k As Integer
        ndx = -1
        For k = 0 To m_numRows - 1
            If sender Is m_browserButtons(k) Then
                If ndx < 0 Then
                    ndx = k
                End If
            End If
        Next
        If ndx < 0 Then
            Exit Sub
        End If

        ' Nine items at indices 0 to 8 whose order defines the browser type numbers: 0 file, 1
        ' save file, 2 folder, 3 component, 4 forms, 5 events, 6 UI component, 7 colour, 8 font
        ' families.
        Dim menuItem(9) As MenuItem

        menuItem(0) = New MenuItem("File Browser")
        If IsNothing(menuItem(0)) Then
            Exit Sub
        End If

        menuItem(1) = New MenuItem("Save File Browser")
        If IsNothing(menuItem(1)) Then
            Exit Sub
        End If

        menuItem(2) = New MenuItem("Folder Browser")
        If IsNothing(menuItem(2)) Then
            Exit Sub
        End If

        menuItem(3) = New MenuItem("Component Browser")
        If IsNothing(menuItem(3)) Then
            Exit Sub
        End If

        menuItem(4) = New MenuItem("Window Forms Browser")
        If IsNothing(menuItem(4)) Then
            Exit Sub
        End If

        menuItem(5) = New MenuItem("Windows Event List")
        If IsNothing(menuItem(5)) Then
            Exit Sub
        End If

        menuItem(6) = New MenuItem("UI Component Browser")
        If IsNothing(menuItem(6)) Then
            Exit Sub
        End If

        menuItem(7) = New MenuItem("Color Browser")
        If IsNothing(menuItem(7)) Then
            Exit Sub
        End If

        menuItem(8) = New MenuItem("Font Families Browser")
        If IsNothing(menuItem(8)) Then
            Exit Sub
        End If

        ' Must be set before any browser opens, since each browse method reads this row index.
        Me.m_browserClickedIndex = ndx

        ' The menu leaves out index 1, so save-file browsing is reached only with browser type 1.
        If m_browserListType(ndx) = -1 Then
            Dim contextMenu As ContextMenu
            contextMenu = New ContextMenu
            If IsNothing(contextMenu) Then
                Exit Sub
            End If
            Dim i As Integer
            For i = 0 To 8
                If Not (i = 1) Then
                    AddHandler menuItem(i).Click, AddressOf Me.browserSelectionListClicked
                    contextMenu.MenuItems.Add(menuItem(i))
                End If
            Next i
            contextMenu.Show(Me, m_browserButtons(ndx).Location)
        ElseIf m_browserListType(ndx) >= 0 Then
            browserSelectionListClicked(menuItem(m_browserListType(ndx)), e)
        End If
    End Sub

    ''' <summary>
    ''' Browse is enabled only for a String row that has a browser (type not -2) and is not
    ''' restricted to a drop-down list combo with items. For example, a String row with type 0 and
    ''' no combo items enables it, and switching that row to Integer disables it.
    ''' </summary>
    Private Sub typeSelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        If m_numRows = 0 Then
            Exit Sub
        End If

        Dim ndx As Integer
        Dim k As Integer

        ndx = -1

        For k = 0 To m_numRows - 1
            If sender Is Me.m_typeCombos(k) Then
                ndx = k
            End If
        Next

        If ndx < 0 Then
            Exit Sub
        End If

        ' Any selection other than "String" disables browsing.
        If StrComp(m_typeCombos(ndx).Text, "String") = 0 Then
            If Me.m_useComboValues(ndx) = True _
          AndAlso Me.m_valueCombos(ndx).Items.Count > 0 _
          AndAlso Me.m_valueCombos(ndx).DropDownStyle = ComboBoxStyle.DropDownList Then
                m_browserButtons(ndx).Enabled = False
            ElseIf m_browserListType(ndx) = -2 Then
                m_browserButtons(ndx).Enabled = False
            Else
                m_browserButtons(ndx).Enabled = True
            End If

        Else
            m_browserButtons(ndx).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' First commits text edited in TextBox_Desc back to the previous current row's hidden box, if
    ''' editable, and flags it modified; then makes the sender's row current, loading its
    ''' description and read-only state into TextBox_Desc. Committing before switching keeps an edit
    ''' with the row it was typed for.
    ''' </summary>
    Private Sub showArgDesc(ByVal sender As Object, ByVal e As EventArgs)
        If m_numRows = 0 Then
            Exit Sub
        End If
        If m_curDescIndex >= 0 Then
            If Me.m_descTextBoxes(m_curDescIndex).ReadOnly = False Then
                If Not Me.m_descTextBoxes(m_curDescIndex).Text = Me.TextBox_Desc.Text() Then
                    Me.m_descTextBoxes(m_curDescIndex).Text = Me.TextBox_Desc.Text
                    m_descModified(m_curDescIndex) = True
                End If
                checkModified(m_curDescIndex)
            End If
        End If
        ' A sender from no row, such as TextBox_Desc itself, finds no match, so only the commit
        ' above takes place.
        Dim k As Integer
        For k = 0 To m_numRows - 1
            If sender Is Me.m_portIDTextBoxes(k) _
          OrElse sender Is Me.m_nameTextBoxes(k) _
          OrElse sender Is Me.m_typeCombos(k) _
          OrElse sender Is Me.m_valueTextBoxes(k) _
          OrElse sender Is Me.m_valueCombos(k) _
          OrElse sender Is Me.m_browserButtons(k) Then
                Me.m_curDescIndex = k
                Me.TextBox_Desc.Text = Me.m_descTextBoxes(k).Text
                Me.TextBox_Desc.ReadOnly = Me.m_descTextBoxes(k).ReadOnly
                checkModified(k)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recolours one row: red where the name or value differs from its baseline and black where it
    ''' matches, and the shared description box by this row's modified flag. Indexes outside 0 to
    ''' m_numRows - 1 are ignored.
    ''' </summary>
    Private Sub checkModified(ByVal index As Integer)
        If index < 0 Then
            Exit Sub
        End If
        If index >= m_numRows Then
            Exit Sub
        End If

        ' StrComp treats Nothing as an empty string, so a Nothing baseline matches an empty box
        ' and stays black.
        If StrComp(m_initialNames(index), Me.m_nameTextBoxes(index).Text) = 0 Then
            Me.m_nameTextBoxes(index).ForeColor() = Color.Black
        Else
            Me.m_nameTextBoxes(index).ForeColor() = Color.Red
        End If

        ' The shared box shows only one row, so its colour follows whichever row was checked last.
        If m_descModified(index) Then
            Me.TextBox_Desc.ForeColor() = Color.Red
        Else
            Me.TextBox_Desc.ForeColor() = Color.Black
        End If

        ' The combo is compared when the row uses combo values and has items; otherwise the text
        ' box is.
        If m_useComboValues(index) = True AndAlso Me.m_valueCombos(index).Items.Count > 0 Then
            If StrComp(m_initialValues(index), Me.m_valueCombos(index).Text) = 0 Then
                Me.m_valueCombos(index).ForeColor() = Color.Black
            Else
                Me.m_valueCombos(index).ForeColor() = Color.Red
            End If
        Else
            If StrComp(m_initialValues(index), Me.m_valueTextBoxes(index).Text) = 0 Then
                Me.m_valueTextBoxes(index).ForeColor() = Color.Black
            Else
                Me.m_valueTextBoxes(index).ForeColor() = Color.Red
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the row of the control being left by searching value boxes, then value combos, then
    ''' name boxes, and finally maps TextBox_Desc to the current row; it then recolours that row.
    ''' </summary>
    Private Sub leaveControl(ByVal sender As Object, ByVal e As EventArgs)
        If m_numRows = 0 Then
            Exit Sub
        End If

        Dim ndx As Integer
        Dim k As Integer

        ndx = -1

        For k = 0 To m_numRows - 1
            If sender Is m_valueTextBoxes(k) Then
                ndx = k
                ' Moving k to m_numRows makes Next end the loop after the first match.
                k = m_numRows
            End If
        Next

        If ndx < 0 Then
            For k = 0 To m_numRows - 1
                If sender Is m_valueCombos(k) Then
                    ndx = k
                    k = m_numRows
                End If
            Next
        End If

        If ndx < 0 Then
            For k = 0 To m_numRows - 1
                If sender Is m_nameTextBoxes(k) Then
                    ndx = k
                    k = m_numRows
                End If
            Next
        End If

        ' TextBox_Desc belongs to no row, so it counts only when a row is current.
        If ndx < 0 Then
            If (m_curDescIndex >= 0) _
          AndAlso (sender Is TextBox_Desc) Then
                ndx = m_curDescIndex
            End If
        End If

        If (ndx < 0) Then
            Exit Sub
        End If

        checkModified(ndx)
    End Sub

    ''' <summary>
    ''' Empties the editor so setNumRows can rebuild it with a new row count.
    ''' </summary>
    Public Sub clear()

        Dim count As Integer
        count = Me.Panel.Controls.Count
        Dim i As Integer
        ' Removing from the end keeps the remaining indices stable; controls at positions 0 to 5
        ' stay, and everything after them, including what init added, goes.
        For i = count - 1 To 6 Step -1
            Me.Panel.Controls.RemoveAt(i)
        Next

        clearWinFormList()
        clearCompList()
        ' setNumRows returns at once when initialised, so the flag is cleared first; setNumRows
        ' then calls init, which sets it again for zero rows, so it is cleared once more so the
        ' next setNumRows call can rebuild.
        m_initialized = False
        setNumRows(0, 0)
        m_initialized = False
        Me.TextBox_Desc.Text = Nothing
        Me.Text = "Argument Editor"

        m_curDescIndex = -1

    End Sub

    ''' <summary>
    ''' Drops all registered forms; clearWinForms has the same effect.
    ''' </summary>
    Public Sub clearWinFormList()
        ReDim m_winForms(0)
        m_winForms = Nothing
        m_numWinForms = 0
    End Sub

    Public Sub clearCompList()
        ReDim m_compEntries(0)
        m_compEntries = Nothing
        m_numCompEntries = 0
    End Sub

    Public Sub setUpdateEventHandler(ByVal func As UpdateCompEventHandlerDelegate)
        m_updateEventHandler = func
    End Sub 'setUpdateEventHandler

    ''' <summary>
    ''' A saved opacity is applied at once through setOpacity, which ignores values outside 0.1 to
    ''' 1.
    ''' </summary>
    Public Sub setGetSaveOpacityFunc(ByVal func As GetSavedOpacityFuncDelegate)
        m_getSavedOpacityFunc = func
        If Not IsNothing(m_getSavedOpacityFunc) Then
            setOpacity(m_getSavedOpacityFunc.Invoke())
        End If
    End Sub 'setGetSaveOpacityFunc

    Public Sub setSaveOpacityEventHander(ByVal func As SaveOpacityEventHandlerDelegate)
        m_saveOpacityEventHandler = func
    End Sub 'setSaveOpacityEventHander

    Public Sub setFormCallbackObj(ByVal callbackObj As VP_CallbackObject)
        m_formCallbackObj = callbackObj
    End Sub

    Public Sub setTitle(ByVal str As String)
        Me.Text = str
    End Sub 'setTitle

    Public Function getOpacity() As Double
        Return Me.Opacity
    End Function 'getOpacity

    ''' <summary>
    ''' Accepts 0.1 to 1 and moves the bar to match, e.g. 0.75 sets it to 75; 0.05 is ignored, and
    ''' an unchanged value returns early.
    ''' </summary>
    Public Sub setOpacity(ByVal opacity As Double)
        If opacity < 0.1 OrElse opacity > 1 Then
            Exit Sub
        End If
        If Me.Opacity = opacity Then
            Exit Sub
        End If
        Me.Opacity = opacity
        Me.TrackBar_Opacity.Value = CInt(Me.Opacity * 100)
    End Sub 'setOpacity

    ''' <summary>
    ''' Builds rows if needed, puts focus on Cancel and shows the form modelessly.
    ''' </summary>
    Public Sub showWidget()
        If Not m_initialized Then
            init()
        End If
        Me.Button_Cancel.Select()
        Me.Show()
    End Sub 'showWidget

    ''' <summary>
    ''' Does nothing once initialised, so call clear before changing the row count. inRows is -1 for
    ''' no split or the number of input rows, which come first: setNumRows(3, 1) gives an "Input
    ''' Ports" heading, row 0, an "Output Ports" heading, then rows 1 and 2.
    ''' </summary>
    Public Sub setNumRows(ByVal rows As Integer, ByVal inRows As Integer)
        If m_initialized Then
            Exit Sub
        End If

        ' ReDim x(rows) sets an upper bound of rows, so each array holds rows + 1 elements, one
        ' more than init fills.
        ReDim m_portIDTextBoxes(rows)
        ReDim m_nameTextBoxes(rows)
        ReDim m_typeCombos(rows)
        ReDim m_valueTextBoxes(rows)
        ReDim m_valueCombos(rows)
        ReDim m_useComboValues(rows)
        ReDim m_browserButtons(rows)
        ReDim m_descTextBoxes(rows)
        ReDim m_browserListType(rows)
        ReDim m_browserListFilter(rows)
        ReDim m_initialValues(rows)
        ReDim m_initialNames(rows)
        ReDim m_descModified(rows)

        m_numRows = rows
        m_numInRows = inRows

        init()
    End Sub 'setNumRows

    ''' <summary>
    ''' Each row accessor from here on builds the rows if needed and ignores rows at or beyond
    ''' m_numRows.
    ''' </summary>
    Public Sub setPortID(ByVal row As Integer, ByVal id As Integer)
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        Me.m_portIDTextBoxes(row).Text = CStr(id)
        Me.m_portIDTextBoxes(row).ReadOnly() = True
    End Sub 'setPortID

    Public Function getVarName(ByVal row As Integer) As String
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Return ""
        End If
        Return Me.m_nameTextBoxes(row).Text
    End Function 'getVarName

    ''' <summary>
    ''' The name given here becomes the baseline checkModified compares against.
    ''' </summary>
    Public Sub setVarName(ByVal row As Integer, ByVal name As String, ByVal valueReadOnly As Boolean)
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        Me.m_nameTextBoxes(row).Text = name
        Me.m_nameTextBoxes(row).ReadOnly() = valueReadOnly
        Me.m_initialNames(row) = name
    End Sub 'setVarName

    Public Function getVarType(ByVal row As Integer) As String
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Return ""
        End If
        ' The selected item comes back as text, or Nothing when no type is selected.
        Return Me.m_typeCombos(row).SelectedItem
    End Function 'getVarType

    ''' <summary>
    ''' Any type other than String, Integer or Float is shown as String. Browse is enabled only for
    ''' String rows without combo items whose browser type is not -2.
    ''' </summary>
    Public Sub setVarType(ByVal row As Integer, ByVal type As String, ByVal typeReadOnly As Boolean)
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        If StrComp(type, "String") <> 0 _
        AndAlso StrComp(type, "Integer") <> 0 _
        AndAlso StrComp(type, "Float") <> 0 Then
            type = "String"
        End If
        ' Changing SelectedItem raises SelectedIndexChanged, so typeSelectionChanged runs here
        ' before the button logic below sets the final state.
        Me.m_typeCombos(row).SelectedItem = type
        If typeReadOnly Then
            Me.m_typeCombos(row).Enabled = False
        Else
            Me.m_typeCombos(row).Enabled = True
        End If
        If StrComp(type, "String") = 0 AndAlso Me.m_valueCombos(row).Items.Count = 0 Then
            If m_browserListType(row) = -2 Then
                Me.m_browserButtons(row).Enabled = False
            Else
                Me.m_browserButtons(row).Enabled = True
            End If
        Else
            Me.m_browserButtons(row).Enabled = False
        End If
    End Sub 'setVarType

    ''' <summary>
    ''' Returns the combo text when the row uses combo values and has items, otherwise the text box
    ''' text.
    ''' </summary>
    Public Function getVarValue(ByVal row As Integer) As String
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Return ""
        End If
        If m_useComboValues(row) AndAlso Me.m_valueCombos(row).Items.Count > 0 Then
            Return Me.m_valueCombos(row).Text
        End If
        Return Me.m_valueTextBoxes(row).Text
    End Function 'getVarValue

    ''' <summary>
    ''' Writes the value into both the text box and, where possible, the combo, and records it as
    ''' the baseline. An editable drop-down combo in use gets the value added as a new item if it is
    ''' non-empty and not already listed, so it can be selected.
    ''' </summary>
    Public Sub setVarValue(ByVal row As Integer, ByVal val As String, ByVal valueReadOnly As Boolean)
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        Me.m_valueTextBoxes(row).Text = val
        If Me.m_useComboValues(row) _
      AndAlso Me.m_valueCombos(row).DropDownStyle = ComboBoxStyle.DropDown _
      AndAlso Not obvafen.PD_WinFormTools.stringEmpty(val) _
      AndAlso Not valueComboHasItem(row, val) Then
            Me.m_valueCombos(row).Items.Add(val)
        End If
        ' The handler is detached so selecting here does not run leaveControl before the new
        ' baseline is recorded just below.
        RemoveHandler m_valueCombos(row).SelectedIndexChanged, AddressOf Me.leaveControl
        Me.m_valueCombos(row).SelectedItem = val
        AddHandler m_valueCombos(row).SelectedIndexChanged, AddressOf Me.leaveControl
        Me.m_initialValues(row) = val
        If valueReadOnly Then
            Me.m_valueCombos(row).Enabled = False
            Me.m_valueTextBoxes(row).ReadOnly = True
        Else
            Me.m_valueCombos(row).Enabled = True
            Me.m_valueTextBoxes(row).ReadOnly = False
        End If
    End Sub 'setVarValue

    ''' <summary>
    ''' Sets whether getVarValue and checkModified read the row's combo rather than its text box.
    ''' </summary>
    Public Sub useComboValues(ByVal row As Integer, ByVal use As Boolean)
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        Me.m_useComboValues(row) = use
    End Sub 'useComboValues

    ''' <summary>
    ''' Switches the row to combo mode on each call: shows the combo, hides the text box and
    ''' disables browse; the selection is reset to the first item without triggering leaveControl.
    ''' getVarValue reads the combo only after useComboValues(row, True).
    ''' </summary>
    Public Sub addComboVarValue(ByVal row As Integer, ByVal val As String)
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        Me.m_valueCombos(row).Items.Add(val)
        Me.m_valueCombos(row).Visible = True
        Me.m_valueCombos(row).Enabled = True
        Me.m_valueTextBoxes(row).Visible = False
        Me.m_browserButtons(row).Enabled = False
        RemoveHandler m_valueCombos(row).SelectedIndexChanged, AddressOf Me.leaveControl
        Me.m_valueCombos(row).SelectedIndex = 0
        AddHandler m_valueCombos(row).SelectedIndexChanged, AddressOf Me.leaveControl
    End Sub 'addComboVarValue

    ''' <summary>
    ''' DropDownList limits the value to listed items; setVarValue then adds no new items, and
    ''' typeSelectionChanged keeps browse off while items exist.
    ''' </summary>
    Public Sub setComboListIsDropDownList(ByVal row As Integer, ByVal isDropDownList As Boolean)
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        If isDropDownList Then
            Me.m_valueCombos(row).DropDownStyle = ComboBoxStyle.DropDownList
        Else
            Me.m_valueCombos(row).DropDownStyle = ComboBoxStyle.DropDown
        End If
    End Sub 'setComboListIsDropDownList

    Public Function getDesc(ByVal row As Integer) As String
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Return ""
        End If
        Return Me.m_descTextBoxes(row).Text
    End Function 'getDesc

    ''' <summary>
    ''' Loading a description clears the row's modified flag.
    ''' </summary>
    Public Sub setDesc(ByVal row As Integer, ByVal val As String, ByVal valueReadOnly As Boolean)
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        Me.m_descTextBoxes(row).Text = val
        Me.m_descTextBoxes(row).ReadOnly() = valueReadOnly
        Me.m_descModified(row) = False
    End Sub 'setDesc

    ''' <summary>
    ''' A fixed type disables the type combo, an unfixed one enables it.
    ''' </summary>
    Public Sub setFixedType(ByVal row As Integer, ByVal fixedType As Boolean)
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        Me.m_typeCombos(row).Enabled() = Not fixedType
    End Sub 'setFixedType

    ''' <summary>
    ''' True disables the combo, type and browse controls too; False unlocks only the text box and
    ''' leaves the other controls' enabled state as it was.
    ''' </summary>
    Public Sub setReadOnly(ByVal row As Integer, ByVal isReadOnly As Boolean)
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        Me.m_valueTextBoxes(row).ReadOnly() = isReadOnly
        If isReadOnly Then
            Me.m_valueCombos(row).Enabled = False
            Me.m_typeCombos(row).Enabled = False
            Me.m_browserButtons(row).Enabled = False
        End If
    End Sub 'setReadOnly

    ''' <summary>
    ''' Changing Sorted can reorder the combo's items, so the text box value and selected item are
    ''' saved and restored by value, with leaveControl detached.
    ''' </summary>
    Public Sub setSort(ByVal row As Integer, ByVal sort As Boolean)
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        RemoveHandler m_valueCombos(row).SelectedIndexChanged, AddressOf Me.leaveControl
        Dim val As String = Me.m_valueTextBoxes(row).Text
        Dim itm As String = Me.m_valueCombos(row).SelectedItem
        Me.m_valueCombos(row).Sorted = sort
        Me.m_valueTextBoxes(row).Text = val
        Me.m_valueCombos(row).SelectedItem = itm
        AddHandler m_valueCombos(row).SelectedIndexChanged, AddressOf Me.leaveControl
    End Sub 'setSort

    ''' <summary>
    ''' Records the browser type and enables the button under the same rule as setVarType, unless
    ''' isReadOnly forces it off.
    ''' </summary>
    Public Sub setBrowserListType(ByVal row As Integer, ByVal type As Integer, ByVal isReadOnly As Boolean)
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        m_browserListType(row) = type
        If isReadOnly Then
            m_browserButtons(row).Enabled = False
        ElseIf Me.m_typeCombos(row).SelectedItem = "String" _
      AndAlso Me.m_valueCombos(row).Items.Count = 0 Then
            If type = -2 Then
                m_browserButtons(row).Enabled = False
            Else
                m_browserButtons(row).Enabled = True
            End If
        Else
            m_browserButtons(row).Enabled = False
        End If
    End Sub 'setBrowserListType

    ''' <summary>
    ''' The filter is read by browseComponents and browseWidgets when the row's browser opens.
    ''' </summary>
    Public Sub setBrowserListFilter(ByVal row As Integer, ByVal filterType As String)
        If Not m_initialized Then
            init()
        End If
        If row >= m_numRows Then
            Exit Sub
        End If
        m_browserListFilter(row) = filterType
    End Sub 'setBrowserListFilter

    ''' <summary>
    ''' Drops all registered forms, as clearWinFormList does.
    ''' </summary>
    Public Sub clearWinForms()
        m_winForms = Nothing
        m_numWinForms = 0
    End Sub 'clearWinForms

    ''' <summary>
    ''' Grows the array by one on each call with ReDim Preserve, keeping one spare slot; Nothing is
    ''' ignored.
    ''' </summary>
    Public Sub addWinForm(ByVal winForm As obvafen.PD_WinForm)
        If winForm Is Nothing Then
            Exit Sub
        End If
        ReDim Preserve m_winForms(m_numWinForms + 1)
        m_winForms(m_numWinForms) = winForm
        m_numWinForms = m_numWinForms + 1
    End Sub 'addWinForm

    ''' <summary>
    ''' A Nothing name is ignored; type and description may be Nothing, and a Nothing type is then
    ''' shown in every filtered list only if hasFilterOption accepts it.
    ''' </summary>
    Public Sub addCompEntry(ByVal compName As String, ByVal compType As String, ByVal compDesc As String)
        If compName Is Nothing Then
            Exit Sub
        End If
        ReDim Preserve m_compEntries(m_numCompEntries + 1)
        m_compEntries(m_numCompEntries).name = compName
        m_compEntries(m_numCompEntries).type = compType
        m_compEntries(m_numCompEntries).desc = compDesc
        m_numCompEntries = m_numCompEntries + 1
    End Sub 'addCompEntry

    ''' <summary>
    ''' The delegate runs before the form closes, so it can still read the rows through the get*
    ''' methods.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_OK.Click
        If IsNothing(m_updateEventHandler) Then
            Exit Sub
        End If

        ' Call the update event handler (set in the composite widget).
        m_updateEventHandler.Invoke()

        ' close it
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub 'OK_Click

    ''' <summary>
    ''' Applies changes without closing, then treats the current text box values as the new
    ''' baselines and turns the value colours black.
    ''' </summary>
    Private Sub Update_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Update.Click
        If IsNothing(m_updateEventHandler) Then
            Exit Sub
        End If

        ' Call the update event handler (set in the composite widget).
        m_updateEventHandler.Invoke()

        ' Name and description baselines are left as they were; only value baselines and colours
        ' are reset.
        Dim I As Integer
        For I = 0 To m_numRows - 1
            m_initialValues(I) = Me.m_valueTextBoxes(I).Text
            Me.m_valueTextBoxes(I).ForeColor() = Color.Black
            Me.m_valueCombos(I).ForeColor() = Color.Black
        Next I
    End Sub 'Update_Click

    ''' <summary>
    ''' Closes without calling the update delegate, so edits are not applied.
    ''' </summary>
    Private Sub Button_Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Cancel.Click
        ' close it
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub 'Button_Cancel_Click

    ''' <summary>
    ''' Maps the bar's value to opacity in hundredths: 40 gives 0.4 and a "40%" label.
    ''' </summary>
    Private Sub TrackBar_Opacity_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles TrackBar_Opacity.Scroll
        Dim trackBar As TrackBar
        Dim form As Form

        trackBar = CType(sender, TrackBar)
        If IsNothing(trackBar) Then
            Exit Sub
        End If
        ' The track bar's parent must be a Form for the opacity to change.
        form = CType(trackBar.Parent, Form)
        If IsNothing(form) Then
            Exit Sub
        End If

        form.Opacity = trackBar.Value / 100
        Me.Label_Opacity.Text = CInt(form.Opacity * 100).ToString & "%"
        Me.Label_Opacity.Visible = True

        form.Refresh()

    End Sub 'TrackBar_Opacity_Scroll

    ''' <summary>
    ''' Passes the form's current opacity to the save delegate, if one is set.
    ''' </summary>
    Private Sub contextMenuCallback(ByVal sender As Object, ByVal e As System.EventArgs)
        ' check to make sure sender is an object
        If IsNothing(sender) Then
            Exit Sub
        End If
        If Not m_saveOpacityEventHandler Is Nothing Then
            m_saveOpacityEventHandler.Invoke(Me.Opacity())
        End If
    End Sub 'contextMenuCallback

    ''' <summary>
    ''' Right-click only: shows a one-item menu to save the opacity, converting the mouse point from
    ''' track bar coordinates to screen and then to form coordinates so the menu opens at the
    ''' cursor.
    ''' </summary>
    Private Sub TrackBar_Opacity_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackBar_Opacity.MouseDown
        ' check to make sure sender is a trackbar
        Dim trackBar As TrackBar
        trackBar = CType(sender, TrackBar)
        If IsNothing(trackBar) Then
            Exit Sub
        End If

        ' if the mouse click was not the right mouse click, then exit
        If e.Button() <> System.Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If

        Dim contextMenu As ContextMenu
        Dim item As MenuItem
        Dim pt As Point

        ' create new context menu
        contextMenu = New ContextMenu
        If IsNothing(contextMenu) Then
            Exit Sub
        End If

        ' create new menu item
        item = New MenuItem("Save Opacity Setting")
        If IsNothing(item) Then
            Exit Sub
        End If

        ' add callback function to menu item
        AddHandler item.Click, AddressOf contextMenuCallback

        ' add menu item to context menu
        contextMenu.MenuItems.Add(item)

        ' get point
        pt = CType(sender.PointToScreen(New Point(e.X, e.Y)), Point)

        ' convert point to form coordinates
        pt = Me.PointToClient(pt)

        ' show context menu
        contextMenu.Show(Me, pt)
    End Sub 'TrackBar_Opacity_Click

    ''' <summary>
    ''' Hides the percentage label once dragging ends.
    ''' </summary>
    Private Sub TrackBar_Opacity_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackBar_Opacity.MouseUp
        Label_Opacity.Visible = False
    End Sub 'TrackBar_Opacity_MouseUp

#End Region

End Class
