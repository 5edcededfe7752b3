Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports obvafen

' obvafen's run mode, component editors and web-browser widget, each on a real
' window under Xvfb. The host form below stands in for the engine's window runtime: it records the
' events that PD_WinForm hands to its registered callbacks.
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class RunModeTests

    ''' <summary>
    ''' Stands in for the engine's window runtime: each callback the form fires becomes one line of
    ''' compName, eventID, objectName, selection, keyCode and auxData1 joined by single spaces, so
    ''' an empty field shows as a doubled or trailing space, as in "Comp KeyPressedEvent Button1  65
    ''' ".
    ''' </summary>
    Private Class HostForm
        Inherits PD_WinForm
        ''' <summary>
        ''' Filled in firing order; the run-mode test compares the whole list, so any extra or
        ''' missing callback fails it.
        ''' </summary>
        Public Events As New List(Of String)
        Protected Overrides Sub winEventCallback(ByVal compName As String, ByVal eventID As String, ByVal formName As String,
                                                 ByVal objectName As String, ByVal selection As String, ByVal mouseX As Integer,
                                                 ByVal mouseY As Integer, ByVal mouseWheel As Integer, ByVal keyCode As Integer,
                                                 ByVal shift As Boolean, ByVal ctrl As Boolean, ByVal alt As Boolean,
                                                 ByVal auxData1 As String, ByVal auxData2 As String)
            Events.Add(compName & " " & eventID & " " & objectName & " " & selection & " " & keyCode & " " & auxData1)
        End Sub
    End Class

    ''' <summary>
    ''' Calls a protected On* method of Control by reflection, picking the overload whose single
    ''' parameter is exactly the runtime type of e, so a KeyEventArgs finds OnKeyDown(KeyEventArgs)
    ''' and a DragEventArgs finds OnDragEnter.
    ''' </summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(c, New Object() {e})
    End Sub

    ''' <summary>
    ''' NUnit runs this after every test, whether it passed or failed.
    ''' </summary>
    <TearDown>
    Public Sub StopPending()
        DisposePending()
    End Sub

    <Test>
    Public Sub RunModeHandsClicksKeysChangesDropsMenusAndCloseToCallbacks()
        ' HostForm rather than PD_WinForm, so the callbacks below land in f.Events.
        Dim f As New HostForm()
        f.setFormName("Win")
        f.addWidget("", "Button", "Button1")
        f.addWidget("", "CheckBox", "CheckBox1")
        ' Only these seven events get a callback under the component name "Comp"; the expected
        ' list at the end holds nothing else.
        For Each evt As String In New String() {"LeftMouseButtonDownEvent", "KeyPressedEvent", "KeyReleasedEvent", "CheckedChangedEvent",
                                                "DragDropEvent", "ContextMenuEvent", "FormClosedEvent"}
            f.addEventCallback("Comp", evt, "", "", False)
        Next
        f.Show()
        Dim b As Control = f.Controls("Button1")
        ' The click is reported as LeftMouseButtonDownEvent with key code 0.
        f.simulateClick(b, 1)
        ' Shift+A down, 'A' pressed, Shift+A up and ShiftKey up give key codes 65, 65 and 16,
        ' since Keys.A is 65 and Keys.ShiftKey is 16.
        Raise(b, "OnKeyDown", New KeyEventArgs(Keys.Shift Or Keys.A))
        Raise(b, "OnKeyPress", New KeyPressEventArgs("A"c))
        Raise(b, "OnKeyUp", New KeyEventArgs(Keys.Shift Or Keys.A))
        Raise(b, "OnKeyUp", New KeyEventArgs(Keys.ShiftKey))
        ' Shift pressed before a key is let go reports its own code, not the earlier character.
        Raise(b, "OnKeyDown", New KeyEventArgs(Keys.A))
        ' The lower-case character still reports 65, the code of Keys.A.
        Raise(b, "OnKeyPress", New KeyPressEventArgs("a"c))
        ' Shift pressed while A is still down gives a KeyPressedEvent with 16, and its release a
        ' KeyReleasedEvent with 16.
        Raise(b, "OnKeyDown", New KeyEventArgs(Keys.Shift Or Keys.ShiftKey))
        Raise(b, "OnKeyUp", New KeyEventArgs(Keys.ShiftKey))
        ' Setting Checked raises CheckedChangedEvent for CheckBox1.
        CType(f.Controls("CheckBox1"), CheckBox).Checked = True

        ' widgetNameToWindex fills windex by reference; the same array is reused for each later
        ' widget.
        Dim windex() As Integer = Nothing
        f.widgetNameToWindex("Button1", windex)
        ' The value goes in the fifth argument; the third, Nothing here, is the property's
        ' parameter.
        f.setWidgetDynamicPropertyValue(windex, "Text", Nothing, "Go", True)
        Dim text As String = Nothing
        f.getWidgetDynamicPropertyValue(windex, "Text", Nothing, text)
        ' "Go|Go" shows both the control's Text and the value read back through the engine.
        Assert.AreEqual("Go|Go", b.Text & "|" & text)
        ' A progress bar takes a new Maximum above a raised Minimum.
        f.addWidget("", "ProgressBar", "Bar1")
        ' Minimum goes to 10 before Maximum goes to 50, and the assert checks that Maximum ends at
        ' 50.
        f.widgetNameToWindex("Bar1", windex)
        f.setWidgetDynamicPropertyValue(windex, "Minimum", Nothing, "10", False)
        f.setWidgetDynamicPropertyValue(windex, "Maximum", Nothing, "50", False)
        Assert.AreEqual(50, CType(f.Controls("Bar1"), ProgressBar).Maximum)
        ' A calendar takes a new range in a day-first culture, and keeps it when a MinDate it refuses comes.
        f.addWidget("", "MonthCalendar", "Cal1")
        f.widgetNameToWindex("Cal1", windex)
        ' The thread culture is saved and then set to en-GB, so the ISO date strings are parsed
        ' under a day-first culture; it is put back before the assert.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        f.setWidgetDynamicPropertyValue(windex, "MaxDate", Nothing, "2030-12-31", False)
        ' 1700-01-01 lies below the earliest date a MonthCalendar accepts; the MaxDate set just
        ' before must survive this refused call.
        f.setWidgetDynamicPropertyValue(windex, "MinDate", Nothing, "1700-01-01", False)
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Assert.AreEqual(New Date(2030, 12, 31), CType(f.Controls("Cal1"), MonthCalendar).MaxDate)

        ' TextSelection selects the list view item at a point of the form.
        f.addWidget("", "ListView", "ListView1")
        ' Two items, so the point chosen below falls on the second one.
        Dim lv As ListView = f.Controls("ListView1")
        lv.Items.Add("first")
        lv.Items.Add("second")
        f.widgetNameToWindex("ListView1", windex)
        ' Item bounds are relative to the list view, so adding lv.Left and lv.Top turns them into
        ' form coordinates; the +2 moves the point inside the item. Here the point is passed as
        ' the parameter, and the value is Nothing.
        f.setWidgetDynamicPropertyValue(windex, "TextSelection", (lv.Left + lv.Items(1).Bounds.X + 2) & ", " & (lv.Top + lv.Items(1).Bounds.Y + 2), Nothing, True)
        Assert.AreEqual("second", PD_WidgetTools.getWidgetText(lv))
        ' A toolbar button is found by its text; a text no button has gives -1.
        f.addWidget("", "ToolBar", "ToolBar1")
        ' One button, "Open", so its index is 0.
        CType(f.Controls("ToolBar1"), ToolBar).Buttons.Add("Open")
        f.widgetNameToWindex("ToolBar1", windex)
        Dim found As String = Nothing
        Dim missing As String = Nothing
        ' The button text to look for goes in as the parameter; the result comes back as a string
        ' through the last argument.
        f.getWidgetDynamicPropertyValue(windex, "ToolBarButtonIndex", "Open", found)
        f.getWidgetDynamicPropertyValue(windex, "ToolBarButtonIndex", "Save", missing)
        Assert.AreEqual("0 -1", found & " " & missing)
        ' A manager reports the names it handled.
        Dim mgrs() As PD_WidgetMgr = {New PD_ListBoxMgr(), New PD_ListViewMgr(), New PD_ComboBoxMgr(), New PD_ComboBoxMgr(), New PD_LabelMgr(), New PD_PictureBoxMgr(), New PD_CheckBoxMgr()}
        ' Parallel to mgrs and names: entry i of each array goes together, and ComboBox appears
        ' twice to try both AddItems and Clear.
        Dim ctls() As Control = {New ListBox(), New ListView(), New ComboBox(), New ComboBox(), New Label(), New PictureBox(), New CheckBox()}
        Dim names() As String = {"AddItems", "AddItems", "AddItems", "Clear", "ImageFromImageDep", "ImageFromImageDep", "ImageFromImageDep"}
        For i As Integer = 0 To mgrs.Length - 1
            mgrs(i).setForm(f)
            mgrs(i).setControlPtr(ctls(i))
            ' True means the manager handled the name; on failure the message gives the control
            ' type and the name.
            Assert.IsTrue(mgrs(i).setDynamicPropertyValue(names(i), Nothing, "0"), ctls(i).GetType().Name & " " & names(i))
        Next

        ' A drop is allowed only where a rule says so.
        f.addDragDropRule("Button1", "Text", "Copy")
        ' The arguments are the data, a key state of 8 (the Ctrl bit), the point (5, 5), Copy or
        ' Move allowed, and no effect chosen yet.
        Dim onButton As New DragEventArgs(New DataObject(DataFormats.Text, "hello"), 8, 5, 5, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
        Raise(b, "OnDragEnter", onButton)
        Dim onCheckBox As New DragEventArgs(New DataObject(DataFormats.Text, "hello"), 8, 5, 5, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
        Raise(f.Controls("CheckBox1"), "OnDragEnter", onCheckBox)
        ' The button's Text rule yields Copy; CheckBox1 has no rule, so its effect stays None.
        Assert.AreEqual(New DragDropEffects() {DragDropEffects.Copy, DragDropEffects.None}, New DragDropEffects() {onButton.Effect, onCheckBox.Effect})
        Raise(b, "OnDragDrop", onButton)
        ' Declared without a value because getDragDropEvent fills each one by reference.
        Dim src, dest, sel, srcPath, destPath, type, data, command As String
        f.getDragDropEvent(src, dest, sel, srcPath, destPath, type, data, command)
        ' The callback line for this drop carries "Go", the button's text set earlier, as its
        ' selection, and the dropped data as auxData1.
        Assert.AreEqual("Button1 Text hello Copy", dest & " " & type & " " & data & " " & command)

        ' The menu runs its own loop until its first item is clicked, as a user would.
        Dim item As Point = f.PointToScreen(New Point(20, 18))
        ' showContextMenu blocks until an item is chosen, so the click has to come from another
        ' thread that starts first and waits 500 ms for the menu to appear; xdotool then moves the
        ' real pointer to the menu's first item.
        Dim clicker As New Threading.Thread(Sub()
                                                Threading.Thread.Sleep(500)
                                                Process.Start("xdotool", "mousemove " & item.X & " " & item.Y & " click 1").WaitForExit()
                                            End Sub)
        clicker.Start()
        ' The chosen item is reported as ContextMenuEvent with the form's name, "Win", as the
        ' object and "Open" as the selection.
        f.showContextMenu(New String() {"Open", "Save"}, 10, 10)
        ' Closing gives FormClosedEvent with an empty object name.
        f.Close()
        Assert.AreEqual(New String() {"Comp LeftMouseButtonDownEvent Button1  0 ", "Comp KeyPressedEvent Button1  65 ",
                                      "Comp KeyReleasedEvent Button1  65 ", "Comp KeyReleasedEvent Button1  16 ", "Comp KeyPressedEvent Button1  65 ",
                                      "Comp KeyPressedEvent Button1  16 ", "Comp KeyReleasedEvent Button1  16 ", "Comp CheckedChangedEvent CheckBox1  0 ",
                                      "Comp DragDropEvent Button1 Go 0 hello", "Comp ContextMenuEvent Win Open 0 ", "Comp FormClosedEvent   0 "}, f.Events)
    End Sub

    <Test>
    Public Sub DesignerAddsAWebBrowserThatNavigatesInRunMode()
        ' A fresh GUID folder, so runs don't collide; it is deleted after the form is disposed.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "runmode-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "a.txt"), "page a")
        File.WriteAllText(Path.Combine(dir, "b.txt"), "page b")
        Using f As New HostForm()
            ' In edit mode addWidget's last argument True adds the widget as the designer does and
            ' returns the name it gave.
            f.setEditMode(True)
            f.Show()
            Dim name As String = f.addWidget("AxWebBrowser", 20, 20, True)
            Dim windex() As Integer = Nothing
            f.widgetNameToWindex(name, windex)
            Dim props() As PD_WidgetMgr.WidgetProperty = Nothing
            Dim count As Integer
            ' props and count come back by reference; the Name entry shows the designer numbered
            ' the first web browser 1.
            f.getWidgetPropertyList(windex, props, count)
            Assert.AreEqual("AxWebBrowser1", Array.Find(props, Function(p) p.name = "Name").value)

            ' Navigation only happens once the form is back in run mode.
            f.setEditMode(False)
            f.setWidgetDynamicPropertyValue(windex, "URL", Nothing, Path.Combine(dir, "a.txt"), False)
            f.setWidgetDynamicPropertyValue(windex, "URL", Nothing, Path.Combine(dir, "b.txt"), False)
            ' After a.txt then b.txt, GoBack should return LocationURL to a.txt.
            f.setWidgetDynamicPropertyValue(windex, "GoBack", Nothing, Nothing, True)
            Dim web As AxSHDocVw.AxWebBrowser = f.Controls(name)
            Assert.AreEqual(Path.Combine(dir, "a.txt"), web.LocationURL)
        End Using
        ' Deleted only after the Using block has disposed the form and its browser.
        Directory.Delete(dir, True)
    End Sub

    ' The property editor as 011's function component opens it: a text row edited in PD_EditBox, a
    ' choice row, a row browsing the program's forms (PD_CompEditorListBox) and one browsing their
    ' widgets (PD_WidgetListBox).
    <Test>
    Public Sub PropertyEditorHandsBackWhatWasEnteredInItsRowsAndBrowsers()
        ' The editor type is loaded by name from the 011_part assembly; the True lets Activator
        ' use a non-public constructor.
        Using ed As PD_CompPropEditor = Activator.CreateInstance(Reflection.Assembly.Load("011_part").GetType("PD_CompFuncPropEditor"), True),
              form As New PD_WinForm()
            form.setFormName("Main")
            form.addWidget("", "Button", "OkButton")
            ed.setNumRows(4)
            ed.setDesc(0, "File")
            ed.setPropValue(0, "a.txt")
            ed.addComboValue(1, "Red")
            ed.addComboValue(1, "Blue")
            ed.setPropValue(1, "Blue")
            ' Row 2 browses the program's forms and row 3 their widgets, as the final values
            ' "Main" and "OkButton" show.
            ed.setBrowserListType(2, 4, False)
            ed.setBrowserListType(3, 6, False)
            ed.addWinForm(form)
            ' Row 9 is outside the four rows; the final getPropValue(9) reads back "".
            ed.setPropValue(9, "ignored")
            Dim panel As Control = Find(Of Panel)(ed, "Panel")
            ' Only editable text boxes count as values, so values(0) is row 0's entry; browsers(2)
            ' and browsers(3) are taken to be the browse buttons of rows 2 and 3.
            Dim values() As TextBox = panel.Controls.OfType(Of TextBox)().Where(Function(t) Not t.ReadOnly).ToArray()
            Dim browsers() As Button = panel.Controls.OfType(Of Button)().ToArray()
            Dim shown As String = Nothing
            ' Runs while showWidget below holds the editor open; each nested Later is set up
            ' before the click that opens the next modal window.
            Later(Sub()
                      ' Read before any edit, so it holds the values set above: "a.txt|Blue".
                      shown = ed.getPropValue(0) & "|" & ed.getPropValue(1)
                      Later(Sub()
                                Find(Of TextBox)(Top(), "TextBox").Text = "b.txt"
                                Find(Of Button)(Top(), "OK").PerformClick()
                            End Sub)
                      ' A left press with Clicks = 2 on row 0's text opens the edit box that the
                      ' inner action fills with "b.txt".
                      Raise(values(0), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
                      panel.Controls.OfType(Of ComboBox)()(1).SelectedItem = "Red"
                      ' This first browse closes with nothing selected, so row 2 stays empty and
                      ' unpicked is "".
                      Later(Sub() Find(Of Button)(Top(), "OK").PerformClick())
                      browsers(2).PerformClick()
                      Dim unpicked As String = ed.getPropValue(2)
                      Later(Sub()
                                Find(Of ListBox)(Top(), "ListBox").SelectedIndex = 0
                                Find(Of Button)(Top(), "OK").PerformClick()
                            End Sub)
                      browsers(2).PerformClick()
                      Later(Sub()
                                Find(Of ListView)(Top(), "ListView").Items(0).Selected = True
                                Find(Of Button)(Top(), "OK").PerformClick()
                            End Sub)
                      browsers(3).PerformClick()
                      shown &= "|" & unpicked
                      Find(Of Button)(ed, "OK").PerformClick()
                  End Sub)
            ' showWidget returns True because the editor's own OK closed it.
            Assert.IsTrue(ed.showWidget())
            Assert.AreEqual("a.txt|Blue|", shown)
            Assert.AreEqual(New String() {"b.txt", "Red", "Main", "OkButton", ""},
                            New String() {ed.getPropValue(0), ed.getPropValue(1), ed.getPropValue(2), ed.getPropValue(3), ed.getPropValue(9)})
            ' The created type is PD_CompFuncPropEditor, yet its Name reads PD_CompPropEditor.
            Assert.AreEqual("PD_CompPropEditor", ed.Name)
        End Using
    End Sub

    <Test>
    Public Sub BrushEditorHandsBackTheBrushAndKeepsTheGradientWide()
        Using ed As New PD_CompGraphicBrushEditor()
            ed.setNameAndDesc("Fill", "background")
            ed.addServiceNameToList("Paint")
            ed.setServiceName("Paint")
            ed.setGradientParameters(0, 0, 10, 10, "Black", "White", "Vertical")
            ' A 10 by 10 black-to-white brush at 90 degrees, handed in as a gradient brush.
            Dim given As New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, 10, 10), Color.Black, Color.White, 90)
            ed.setBrush(given, PD_CompGraphicBrushEditor.BRUSH_TYPE.GRADIENT)
            Later(Sub()
                      Dim width As TextBox = Find(Of TextBox)(ed, "TextBox_GradientWidth")
                      ' Leaving the width box validates it: the -5 ends up as a width of 1 in the
                      ' assert below.
                      width.Text = "-5"
                      Raise(width, "OnLeave", EventArgs.Empty)
                      ' Switching to the hatch page makes the returned brush type HATCH, while the
                      ' gradient settings remain readable.
                      Find(Of RadioButton)(ed, "RadioButton_Hatch").Checked = True
                      ed.setHatchParameters("Cross", "Red")
                      Find(Of TextBox)(ed, "TextBox_Name").Text = "Fill2"
                      Find(Of Button)(ed, "OK").PerformClick()
                  End Sub)
            ' Blocks until the queued action presses OK.
            ed.ShowDialog()
            Dim name, desc, service, style, hatchColor As String
            Dim x, y, w, h As Double
            Dim minColor, maxColor, mode As String
            ed.getNameAndDesc(name, desc)
            ed.getServiceName(service)
            ed.getHatchParameters(style, hatchColor)
            ed.getGradientParameters(x, y, w, h, minColor, maxColor, mode)
            Assert.IsTrue(ed.okClicked())
            Assert.AreEqual(PD_CompGraphicBrushEditor.BRUSH_TYPE.HATCH, ed.getBrushType())
            ' w is a Double, so String.Join writes it as "1".
            Assert.AreEqual("Fill2 background Paint Cross Red 1 Vertical", String.Join(" ", name, desc, service, style, hatchColor, w, mode))
            ' The brush handed in stays the caller's: the editor's previews leave it usable.
            Using g As Graphics = Graphics.FromImage(New Bitmap(1, 1))
                ' Filling with the given brush after the editor is disposed shows that the brush
                ' still works.
                g.FillRectangle(given, 0, 0, 1, 1)
            End Using
        End Using
    End Sub

    <Test>
    Public Sub ImageListEditorReordersImagesAndClampsTheirSize()
        Dim red As New Bitmap(8, 8), blue As New Bitmap(8, 8)
        ' The caller's array keeps its order: the edit comes back through getImageList alone.
        Dim given() As Image = {red, blue}
        Using ed As New PD_CompImageListEditor()
            ' Two images, under the name and description "Icons" and "toolbar", at 16 by 16.
            ed.setImageList(given, 2, "Icons", "toolbar", 16, 16)
            Later(Sub()
                      Dim size As TextBox = Find(Of TextBox)(ed, "TextBox_ImageSizeX")
                      ' 300 is above the largest size allowed; after leaving the box the X size
                      ' reads back as 256.
                      size.Text = "300"
                      Raise(size, "OnLeave", EventArgs.Empty)
                      Dim tree As TreeView = Find(Of TreeView)(ed, "TreeView_ImageCollection")
                      ' Selecting the second image (blue) and moving it left puts it first.
                      tree.SelectedNode = tree.Nodes(1)
                      Find(Of Button)(ed, "Button_ImageCollection_MoveLeft").PerformClick()
                      Find(Of Button)(ed, "OK").PerformClick()
                  End Sub)
            ed.ShowDialog()
            Dim images() As Image = Nothing
            Dim count, sizeX, sizeY As Integer
            Dim name, desc As String
            ed.getImageList(images, count, name, desc, sizeX, sizeY)
            Assert.IsTrue(ed.okClicked())
            ' count 2, blue then red, size 256 by 16, and given(0) still red because the reorder
            ' was made on the editor's copy of the list.
            Assert.AreEqual(New Object() {2, blue, red, "Icons", "toolbar", 256, 16, red}, New Object() {count, images(0), images(1), name, desc, sizeX, sizeY, given(0)})
        End Using
    End Sub

    <Test>
    Public Sub DateSelectorAndImageViewerHandBackThePick()
        Using d As New PD_DateSelector()
            ' Closing without a pick leaves getSelectedDate returning Nothing.
            Later(Sub() d.Close())
            d.ShowDialog()
            Assert.IsNull(d.getSelectedDate())
            Later(Sub()
                      Dim cal As MonthCalendar = Find(Of MonthCalendar)(d, "MonthCalendar")
                      cal.SetDate(New Date(2024, 3, 5))
                      ' SetDate alone does not raise DateSelected, so OnDateSelected is invoked by
                      ' reflection with the new selection, as a user pick would raise it.
                      GetType(MonthCalendar).GetMethod("OnDateSelected", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cal, New Object() {New DateRangeEventArgs(cal.SelectionStart, cal.SelectionEnd)})
                  End Sub)
            d.ShowDialog()
            ' The date comes back as a long date string in the current culture.
            Assert.AreEqual(New Date(2024, 3, 5).ToLongDateString(), d.getSelectedDate())
        End Using
        Using v As New PD_ImageViewer()
            v.setTitle("Images")
            ' An item without an image; the node count below is 2, not 3.
            v.addItem(Nothing, "none")
            v.addItem(New Bitmap(4, 4), "a")
            v.addItem(New Bitmap(4, 4), "b")
            Later(Sub()
                      Dim tree As TreeView = Find(Of TreeView)(v, "TreeView1")
                      ' A double press (Clicks = 2) inside the second node's bounds picks it and
                      ' closes the viewer, which ends ShowDialog.
                      Raise(tree, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 2, 5, tree.Nodes(1).Bounds.Top + 5, 0))
                  End Sub)
            v.ShowDialog()
            Assert.AreEqual(1, v.getSelectedIndex())
            Assert.AreEqual(2, Find(Of TreeView)(v, "TreeView1").Nodes.Count)
        End Using
    End Sub

End Class
