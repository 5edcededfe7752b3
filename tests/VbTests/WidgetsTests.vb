Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports Widgets

' Widgets' dialogs (breakpoints, command stack, ports, exec, program settings, search), each opened under Xvfb with the callback
' objects and delegates the program hands them; the test ones below record what they are told.
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class WidgetsTests

    ''' <summary>
    ''' Records every query and message the dialogs send. query answers 0 for "Clock", which the
    ''' refusal test relies on, and otherwise 3 or 2 depending on boolArg.
    ''' </summary>
    Private Class RecordingCallback
        Inherits VP_CallbackObject
        ''' <summary>
        ''' Compared as a whole in order, so an unexpected query or message fails the test.
        ''' </summary>
        Public Calls As New List(Of String)
        Public Overrides Function query(ByVal strArg As String, ByVal boolArg As Boolean) As Integer
            Calls.Add("query " & strArg & " " & boolArg.ToString())
            If strArg = "Clock" Then Return 0
            Return If(boolArg, 3, 2)
        End Function
        Public Overrides Sub message(ByVal messageName As String)
            Calls.Add(messageName)
        End Sub
        ''' <summary>
        ''' The argument is appended after a space, as in "EnableBreakpoint Mean".
        ''' </summary>
        Public Overrides Sub message(ByVal messageName As String, ByVal strArg As String)
            Calls.Add(messageName & " " & strArg)
        End Sub
    End Class

    ''' <summary>
    ''' Records which command the stack viewer selects and whether it purges the stack.
    ''' </summary>
    Private Class RecordingEditor
        Inherits VP_CmdStackEditorCallback
        Public Calls As New List(Of String)
        Public Overrides Sub commandSelected(ByVal index As Integer)
            Calls.Add("commandSelected " & index)
        End Sub
        Public Overrides Sub purgeStack()
            Calls.Add("purgeStack")
        End Sub
    End Class

    ''' <summary>
    ''' Shared because NewDir is Shared; each folder is deleted recursively in TearDown.
    ''' </summary>
    Private Shared ReadOnly Dirs As New List(Of String)

    <TearDown>
    Public Sub StopPending()
        DisposePending()
        For Each d As String In Dirs
            Directory.Delete(d, True)
        Next
        ' Cleared so the next test does not try to delete the same folders again.
        Dirs.Clear()
    End Sub

    ' Presses the button with this caption on the window that opens next (a message box, a
    ' browser), or closes that window when it has no such button.
    Private Shared Sub Press(ByVal caption As String)
        ' Only the window's direct child controls are searched; the caption comparison drops '&'
        ' so a mnemonic caption such as "&Yes" matches "Yes".
        Later(Sub()
                  Dim f As Form = Top()
                  For Each c As Control In f.Controls
                      If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = caption Then
                          CType(c, Button).PerformClick()
                          Return
                      End If
                  Next
                  ' Reached only when no direct child button has the caption.
                  f.Close()
              End Sub)
    End Sub

    ' A double-click as the list views see it: the second press arrives with Clicks = 2.
    Private Shared Sub DoubleClick(ByVal c As Control)
        ' Found by name alone, since Control declares only one OnMouseDown and one OnDoubleClick.
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Function NewDir() As String
        ' The "N" format gives 32 hex digits with no hyphens, so the folder name is unique and
        ' plain.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "widgets-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        ' Registered so TearDown removes it even when the test fails.
        Dirs.Add(dir)
        Return dir
    End Function

    <Test>
    Public Sub BreakpointEditorQueriesPortsAndHandsBackItsChoice()
        Dim cb As New RecordingCallback()
        Using dlg As New VP_Breakpoint()
            dlg.setUICallbackObjectHandler(cb)
            dlg.addCompEntry("Sum")
            dlg.addCompEntry("Avg")
            ' With no break type set the condition combo box starts disabled.
            Assert.IsFalse(Find(Of ComboBox)(dlg, "ComboBox_CondCompName").Enabled, "always: no condition")
            ' Type 2 enables the condition fields used below.
            dlg.setBreakType(2)
            Later(Sub()
                      Find(Of ComboBox)(dlg, "ComboBox_CondCompName").SelectedItem = "Sum"
                      Find(Of ComboBox)(dlg, "ComboBox_CondDataPort").SelectedIndex = 1
                      Find(Of ComboBox)(dlg, "ComboBox_CondPort").SelectedIndex = 1
                      Find(Of ComboBox)(dlg, "ComboBox_CondComparator").SelectedItem = "<="
                      Find(Of TextBox)(dlg, "TextBox_CondValue").Text = "7"
                      ' Help is passed on as the message "Help", the last entry in cb.Calls.
                      Find(Of Button)(dlg, "Button_Help").PerformClick()
                      Find(Of Button)(dlg, "Button_OK").PerformClick()
                  End Sub)
            Assert.AreEqual(DialogResult.OK, dlg.ShowDialog())
            Dim comp As String = Nothing, value As String = Nothing
            Dim dataPort, port, comparator As Integer
            dlg.getConditionValues(comp, dataPort, port, comparator, value)
            ' The comparator "<=" comes back as index 3.
            Assert.AreEqual(New Object() {2, "Sum", 1, 1, 3, "7"}, New Object() {dlg.getBreakType(), comp, dataPort, port, comparator, value})
            ' Picking Sum queries its ports twice, with True then False, before Help is sent.
            Assert.AreEqual(New String() {"query Sum True", "query Sum False", "Help"}, cb.Calls)

            dlg.setBreakType(3)
            ' Hits 5, comparison 4 and trigger -1; the reset below brings hits to 0.
            dlg.setHitValues(5, 4, -1)
            Dim refused As Boolean
            Later(Sub()
                      Find(Of Button)(dlg, "Button_HitReset").PerformClick()
                      Find(Of TextBox)(dlg, "TextBox_HitTrigger").Text = "x"
                      ' Queued before OK so the warning box about "x" is answered.
                      Press("OK")
                      Find(Of Button)(dlg, "Button_OK").PerformClick()
                      ' DialogResult stays None because the bad trigger kept the dialog open.
                      refused = dlg.DialogResult = DialogResult.None
                      Find(Of TextBox)(dlg, "TextBox_HitTrigger").Text = "9"
                      Find(Of Button)(dlg, "Button_OK").PerformClick()
                  End Sub)
            Assert.AreEqual(DialogResult.OK, dlg.ShowDialog())
            Dim hits, hitCompare, trigger As Integer
            dlg.getHitValues(hits, hitCompare, trigger)
            ' Break type 3, hits 0 after the reset, comparison 4 kept, trigger 9.
            Assert.AreEqual(New Integer() {3, 0, 4, 9}, New Integer() {dlg.getBreakType(), hits, hitCompare, trigger})
            Assert.IsTrue(refused, "a trigger that is no number is refused")
        End Using
    End Sub

    ' Clock has no data ports: OK warns and the dialog stays open, its button row whole; Cancel
    ' still closes it.
    <Test>
    Public Sub BreakpointEditorRefusesAComponentWithoutPorts()
        Using dlg As New VP_Breakpoint()
            dlg.setUICallbackObjectHandler(New RecordingCallback())
            ' query returns 0 for "Clock", the case this test exercises.
            dlg.addCompEntry("Clock")
            dlg.addCompEntry("Sum")
            dlg.setBreakType(2)
            Dim refused As Boolean
            Later(Sub()
                      Find(Of ComboBox)(dlg, "ComboBox_CondCompName").SelectedItem = "Clock"
                      Press("OK")
                      Find(Of Button)(dlg, "Button_OK").PerformClick()
                      ' The dialog must still be visible, with the Help button inside its client
                      ' area, so the button row is not cut off.
                      refused = dlg.Visible AndAlso dlg.ClientRectangle.Contains(Find(Of Button)(dlg, "Button_Help").Bounds)
                      Find(Of Button)(dlg, "Button_Cancel").PerformClick()
                  End Sub)
            ' Cancel still closes it even after the refusal.
            Assert.AreEqual(DialogResult.Cancel, dlg.ShowDialog())
            Assert.IsTrue(refused)
        End Using
    End Sub

    <Test>
    Public Sub BreakpointListShowsRowsAndReportsActions()
        Dim cb As New RecordingCallback()
        Using lst As New VP_BreakpointList()
            lst.setUICallbackObjectHandler(cb)
            lst.addCompName("Sum", True, "Always")
            lst.addCompName("Avg", True, "Condition")
            ' Disabling Avg also sets its type column to "Hit count".
            lst.setCompEnabled("Avg", False, "Hit count")
            lst.renameComp("Avg", "Mean")
            lst.Show()
            Dim lv As ListView = Find(Of ListView)(lst, "ListView1")
            Dim rows As New List(Of String)
            For Each r As ListViewItem In lv.Items
                rows.Add(r.Text & "|" & r.SubItems(1).Text & "|" & r.ImageIndex)
            Next
            ' Image index 0 marks an enabled row and 1 a disabled one.
            Assert.AreEqual(New String() {"Sum|Always|0", "Mean|Hit count|1"}, rows)

            lv.Items(1).Selected = True
            ' With the disabled row selected the button offers "Enable", and clicking it sends
            ' EnableBreakpoint.
            Assert.AreEqual("Enable", Find(Of Button)(lst, "Button_Disable").Text)
            Find(Of Button)(lst, "Button_Disable").PerformClick()
            Find(Of Button)(lst, "Button_Delete").PerformClick()
            DoubleClick(lv)
            ' Removal by the program sends no message; cb.Calls has no entry for it.
            lst.removeCompName("Mean")
            Find(Of Button)(lst, "Button_DisableAll").PerformClick()
            ' DisableAll turns the remaining Sum row to image 1.
            Assert.AreEqual(1, lv.Items(0).ImageIndex)
            Find(Of Button)(lst, "Button_DeleteAll").PerformClick()
            Assert.AreEqual(0, lv.Items.Count)
            Assert.AreEqual(New String() {"EnableBreakpoint Mean", "DeleteBreakpoint Mean", "ComponentSelected Mean",
                                          "DisableAllBreakpoints", "DeleteAllBreakpoints"}, cb.Calls)
        End Using
    End Sub

    <Test>
    Public Sub BreakpointListKeepsOneRowPerComponent()
        Using lst As New VP_BreakpointList()
            lst.addCompName("Sum", True, "Always")
            ' A second add for the same name updates the row instead of adding one.
            lst.addCompName("Sum", False, "Condition")
            Assert.AreEqual(1, Find(Of ListView)(lst, "ListView1").Items.Count)
        End Using
    End Sub

    <Test>
    Public Sub CommandStackViewerCallsItsEditor()
        Dim ed As New RecordingEditor()
        Using v As New VP_CmdStackViewer()
            v.setEditorObject(ed)
            ' The three items are added between beginItemUpdate and endItemUpdate.
            v.beginItemUpdate()
            v.addItem("Add Sum")
            v.addItem("Move Sum")
            v.addItem("Delete Avg")
            v.endItemUpdate()
            ' Index 1 selects "Move Sum", as shown reports.
            v.setCurCmdIndex(1)
            Dim shown As String = Nothing
            Later(Sub()
                      shown = Find(Of ListBox)(v, "ListBox_CmdList").SelectedItem
                      Find(Of Button)(v, "Button_UndoRedoCmd").PerformClick()
                      ' Queued before the purge so its Yes/No question is answered Yes, which
                      ' makes the viewer call purgeStack.
                      Press("Yes")
                      Find(Of Button)(v, "Button_PurgeStack").PerformClick()
                      Find(Of Button)(v, "Button_Cancel").PerformClick()
                  End Sub)
            v.ShowDialog()
            Assert.AreEqual("Move Sum", shown)
            Assert.AreEqual(New String() {"commandSelected 1", "purgeStack"}, ed.Calls)
        End Using
    End Sub

    <Test>
    Public Sub DataPortPanelShowsRowsBrowsesAndReports()
        Dim cb As New RecordingCallback()
        ' Captured by the handlers below, so the test can read what the panel reported.
        Dim updates As Integer = 0
        Dim saved As Double = 0
        Dim form As New obvafen.PD_WinForm()
        ' The form browser on row 2 hands back this name.
        form.setFormName("MainForm")
        Dim p As New VP_DataPortPanel()
        ' Four rows; row Mod 3 gives port IDs 0, 1, 2, 0.
        p.setNumRows(4, 3)
        Dim names() As String = {"file", "comp", "form", "count"}
        For row As Integer = 0 To 3
            p.setPortID(row, row Mod 3)
            p.setVarName(row, names(row), True)
            p.setVarType(row, "String", False)
            p.setVarValue(row, "", False)
            ' Browser types 0, 3, 4 and -2 for rows 0 to 3; the -2 row's button is the disabled
            ' one in the assert below.
            p.setBrowserListType(row, New Integer() {0, 3, 4, -2}(row), False)
        Next
        p.setVarType(3, "Integer", True)
        p.setVarValue(3, "4", False)
        p.setDesc(3, "how many", False)
        ' Only Sum is in "Math", so row 1's browser lists one component.
        p.setBrowserListFilter(1, "Math")
        p.addCompEntry("Sum", "Math", "adds")
        p.addCompEntry("Clock", "Time", "ticks")
        p.addWinForm(form)
        p.setFormCallbackObj(cb)
        p.setUpdateEventHandler(Sub() updates += 1)
        p.setSaveOpacityEventHander(Sub(o) saved = o)
        p.setGetSaveOpacityFunc(Function() 0.5)
        p.showWidget()
        ' The opacity comes from the getter set just above.
        Assert.AreEqual(0.5, p.getOpacity(), 0.001)

        Dim browsers As New List(Of Button)
        For Each c As Control In Find(Of Panel)(p, "Panel").Controls
            If TypeOf c Is Button Then browsers.Add(CType(c, Button))
        Next
        Assert.AreEqual(New Boolean() {True, True, True, False}, browsers.ConvertAll(Function(b) b.Enabled))
        ' At the default size the browsers, the last row and the opacity slider lie inside the window.
        Dim inside As Predicate(Of Control) = Function(c) Dialogs.Inside(p, c)
        Dim lastRow As Control = Find(Of Panel)(p, "Panel").Controls.OfType(Of TextBox)().First(Function(t) t.Text = "4")
        Assert.IsTrue(browsers.TrueForAll(inside) AndAlso inside(lastRow) AndAlso p.ClientRectangle.Contains(Find(Of TrackBar)(p, "TrackBar_Opacity").Location))
        ' Queued before row 0's browser opens so that window is cancelled, leaving row 0's value
        ' empty.
        Press("Cancel")
        browsers(0).PerformClick()
        Dim listed As Integer
        Later(Sub()
                  Dim lv As ListView = Find(Of ListView)(Top(), "ListView")
                  ' 1 because of the "Math" filter on row 1.
                  listed = lv.Items.Count
                  lv.Items(0).Selected = True
                  Find(Of Button)(Top(), "OK").PerformClick()
              End Sub)
        browsers(1).PerformClick()
        Dim browserRowWhole As Boolean
        Later(Sub()
                  ' The browser's Cancel button must lie inside its client area, so the button row
                  ' is whole.
                  browserRowWhole = Top().ClientRectangle.Contains(Find(Of Button)(Top(), "Cancel").Bounds)
                  Find(Of ListBox)(Top(), "ListBox").SelectedIndex = 0
                  Find(Of Button)(Top(), "OK").PerformClick()
              End Sub)
        browsers(2).PerformClick()
        Assert.AreEqual(1, listed)
        Assert.IsTrue(browserRowWhole)
        ' Rows 1 and 2 took the picks Sum and MainForm; row 3 keeps its Integer type and value 4.
        Assert.AreEqual(New String() {"file|String|", "comp|String|Sum", "form|String|MainForm", "count|Integer|4"},
                        New List(Of Integer)({0, 1, 2, 3}).ConvertAll(Function(r) p.getVarName(r) & "|" & p.getVarType(r) & "|" & p.getVarValue(r)))
        Assert.AreEqual("VP_DataPortPanel", p.Name)
        ' All of the calls the panel made to the form callback, in this order.
        Assert.AreEqual(New String() {"DisableEventHandlers", "DoEvents", "EnableEventHandlers"}, cb.Calls)

        ' The track bar's right-click menu item "Save Opacity Setting" calls this handler; the
        ' menu itself runs its own loop that nothing can drive under Xvfb.
        GetType(VP_DataPortPanel).GetMethod("contextMenuCallback", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(p, New Object() {p, EventArgs.Empty})
        ' The handler passed on the opacity from the getter, 0.5.
        Assert.AreEqual(0.5, saved, 0.001)
        Find(Of Button)(p, "Button_Update").PerformClick()
        ' Update calls the update handler once.
        Assert.AreEqual(1, updates)
        Find(Of Button)(p, "Button_OK").PerformClick()
        ' OK calls it again, bringing the count to 2, and sets DialogResult to OK.
        Assert.AreEqual(2, updates)
        Assert.AreEqual(DialogResult.OK, p.DialogResult)
    End Sub

    <Test>
    Public Sub ProcessPortPanelShowsPortsAndHandsBackDescriptions()
        Using p As New VP_ProcessPortPanel()
            ' Three rows; IDs 0, 0 and 1 put Start and Done under "Input Ports" and Error under
            ' "Output Ports", in that order.
            p.setNumRows(3, 1)
            p.setTitle("Sum: process ports")
            p.setPortID(0, 0)
            p.setVarName(0, "Start", True)
            p.setDesc(0, "starts", False)
            p.setPortID(1, 0)
            p.setVarName(1, "Done", True)
            p.setDesc(1, "ends", True)
            p.setPortID(2, 1)
            p.setVarName(2, "Error", True)
            Dim shown As New List(Of String)
            Later(Sub()
                      If Inside(p, Find(Of Label)(p, "Label_Desc")) Then shown.Add("whole")
                      For Each c As Control In Find(Of Panel)(p, "Panel").Controls
                          If TypeOf c Is Label AndAlso c.Text.EndsWith("Ports") Then shown.Add(c.Text)
                          ' Editing row 0's description box is how "begins" comes back from
                          ' getDesc(0).
                          If TypeOf c Is TextBox AndAlso c.Text = "starts" Then c.Text = "begins"
                      Next
                      Find(Of Button)(p, "Button_OK").PerformClick()
                  End Sub)
            Assert.IsTrue(p.showWidget())
            Assert.AreEqual(New String() {"whole", "Input Ports", "Output Ports"}, shown)
            Assert.AreEqual(New String() {"begins", "ends", "Error"}, New String() {p.getDesc(0), p.getDesc(1), p.getVarName(2)})
            Later(Sub() Find(Of Button)(p, "Button_Cancel").PerformClick())
            ' Cancel makes showWidget return False.
            Assert.IsFalse(p.showWidget())
        End Using
    End Sub

    <Test>
    Public Sub ExecDialogHandsBackTheBuildTarget()
        Dim dir As String = NewDir()
        Using d As New VP_ExecDialog()
            d.setExecName("run.exe")
            d.setProjectName("Demo")
            d.setBuildDir(dir)
            d.setConsoleWindowStatus(False)
            Dim shown As String = Nothing
            Later(Sub()
                      ' Read before any change: the exec name, the build folder as the target
                      ' path, and whether Cancel fits in the window.
                      shown = Find(Of TextBox)(d, "TextBox_ExecName").Text & "|" & Find(Of TextBox)(d, "TextBox_TargetPath").Text &
                          "|" & d.ClientRectangle.Contains(Find(Of Button)(d, "Button_Cancel").Bounds)
                      Find(Of TextBox)(d, "TextBox_ProjectName").Text = "Demo2"
                      ' The console box ticked here is why getConsoleWindowStatus returns True
                      ' below.
                      Find(Of CheckBox)(d, "CheckBox_Console").Checked = True
                      Find(Of Button)(d, "Button_Build").PerformClick()
                  End Sub)
            d.ShowDialog()
            Assert.AreEqual("run.exe|" & dir & "|True", shown)
            Assert.AreEqual(DialogResult.OK, d.getResult())
            ' The target path joins the build folder, the new project name and the exe name with
            ' backslashes.
            Assert.AreEqual(dir & "\Demo2\run.exe", d.getTargetPath())
            Assert.IsTrue(d.getConsoleWindowStatus())
        End Using
    End Sub

    <Test>
    Public Sub ExecDialogKeepsAnExistingProjectFolderWhenTold()
        Dim dir As String = NewDir()
        ' An existing project folder makes Build ask whether to go on.
        Directory.CreateDirectory(Path.Combine(dir, "Demo"))
        Using d As New VP_ExecDialog()
            d.setExecName("run.exe")
            d.setProjectName("Demo")
            d.setBuildDir(dir)
            Later(Sub()
                      ' Answering No leaves the dialog open with no target, so the Cancel click
                      ' that follows decides the result.
                      Press("No")
                      Find(Of Button)(d, "Button_Build").PerformClick()
                      Find(Of Button)(d, "Button_Cancel").PerformClick()
                  End Sub)
            d.ShowDialog()
            Assert.AreEqual(DialogResult.Cancel, d.getResult())
            ' The target path stays empty after the refused build.
            Assert.AreEqual("", d.getTargetPath())
        End Using
    End Sub

    <Test>
    Public Sub ProgramSettingsHandBackAnExistingStartFolder()
        Dim dir As String = NewDir()
        Using s As New VP_ProgSettings()
            ' A start folder that does not exist makes OK show a warning, which the queued Press
            ' answers.
            s.setStartDir(Path.Combine(dir, "missing"))
            s.setCommandLineArgs("-v")
            Dim refused As Boolean
            Later(Sub()
                      Press("OK")
                      Find(Of Button)(s, "OK").PerformClick()
                      ' The dialog is still visible and its result is Cancel after the refused OK.
                      refused = s.Visible AndAlso s.getDialogResult() = DialogResult.Cancel
                      Find(Of TextBox)(s, "TextBox_StartDir").Text = dir
                      Find(Of TextBox)(s, "TextBox_CommandLineArgs").Text = "-v -q"
                      Find(Of Button)(s, "OK").PerformClick()
                  End Sub)
            s.ShowDialog()
            Assert.IsTrue(refused)
            ' The second OK, with an existing folder, returns OK and the edited values.
            Assert.AreEqual(New String() {"OK", dir, "-v -q"}, New String() {s.getDialogResult().ToString(), s.getStartDir(), s.getCommandLineArgs()})
        End Using
    End Sub

    <Test>
    Public Sub SearchDialogRaisesItsEventsAndHandsBackTheSelection()
        Dim events As New List(Of String)
        Using d As New VP_SearchDialog()
            ' Each event is recorded with the search and replace strings and case sensitivity at
            ' that moment; a Search also adds two result rows.
            d.setEventHandler(Sub(evt)
                                  events.Add(evt & " " & d.getSearchString() & ">" & d.getReplaceString() & " " & d.caseSensitive())
                                  If evt = "Search" Then
                                      d.addItem("Sum", 2, 1, "foo + 1")
                                      d.addItem("Avg", 0, 1, "x foo")
                                  End If
                              End Sub)
            Dim picked As String = Nothing
            Dim replaceOnOutPorts As Boolean
            Later(Sub()
                      Find(Of TextBox)(d, "TextBox_Search").Text = "foo"
                      Find(Of TextBox)(d, "TextBox_Replace").Text = "bar"
                      Find(Of CheckBox)(d, "CheckBox_MatchCase").Checked = True
                      Find(Of Button)(d, "Search").PerformClick()
                      ' With the two rows added by Search, index 1 yields component Sum and port
                      ' 2, as picked shows.
                      d.setSelectionIndex(1)
                      picked = d.getSelectedComponent() & " " & d.getSelectedPort() & " of " & d.getNumItems()
                      ' The first double-click raises SelectComponent and the second OpenDataPort,
                      ' as the event list shows.
                      DoubleClick(Find(Of ListView)(d, "ListView"))
                      DoubleClick(Find(Of ListView)(d, "ListView"))
                      Find(Of Button)(d, "Replace").PerformClick()
                      ' Marks the selected row replaced before ReplaceAll.
                      d.markSelectionReplaced(True)
                      Find(Of Button)(d, "ReplaceAll").PerformClick()
                      ' Port type index 1 disables Replace and makes searchOnDataInPorts return
                      ' False.
                      Find(Of ComboBox)(d, "ComboBox_PortType").SelectedIndex = 1
                      replaceOnOutPorts = Find(Of Button)(d, "Replace").Enabled
                      Find(Of Button)(d, "Cancel").PerformClick()
                  End Sub)
            d.ShowDialog()
            ' A click and a double-click with no row selected raise nothing.
            Dim lv As ListView = Find(Of ListView)(d, "ListView")
            ' With no row selected, neither the click nor the double-click below adds to events.
            lv.SelectedItems.Clear()
            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lv, New Object() {EventArgs.Empty})
            DoubleClick(lv)
            Assert.AreEqual("Sum 2 of 2", picked)
            Assert.IsFalse(replaceOnOutPorts)
            Assert.IsFalse(d.searchOnDataInPorts())
            ' Five events in order; each shows "foo", "bar" and case matching on.
            Assert.AreEqual(New String() {"Search foo>bar True", "SelectComponent foo>bar True", "OpenDataPort foo>bar True",
                                          "Replace foo>bar True", "ReplaceAll foo>bar True"}, events)
        End Using
    End Sub

End Class
