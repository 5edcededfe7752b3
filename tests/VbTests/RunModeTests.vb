Imports System.IO
Imports System.Reflection
Imports obvafen

' obvafen's run mode (J18), component editors (J19) and web-browser widget (J24), each on a real
' window under Xvfb. The host form below stands in for the engine's window runtime: it records the
' events that PD_WinForm hands to its registered callbacks.
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class RunModeTests

    Private Class HostForm
        Inherits PD_WinForm
        Public Events As New List(Of String)
        Protected Overrides Sub winEventCallback(ByVal compName As String, ByVal eventID As String, ByVal formName As String,
                                                 ByVal objectName As String, ByVal selection As String, ByVal mouseX As Integer,
                                                 ByVal mouseY As Integer, ByVal mouseWheel As Integer, ByVal keyCode As Integer,
                                                 ByVal shift As Boolean, ByVal ctrl As Boolean, ByVal alt As Boolean,
                                                 ByVal auxData1 As String, ByVal auxData2 As String)
            Events.Add(compName & " " & eventID & " " & objectName & " " & selection & " " & keyCode & " " & auxData1)
        End Sub
    End Class

    Private Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(c, New Object() {e})
    End Sub

    <Test>
    Public Sub RunModeHandsClicksKeysChangesDropsMenusAndCloseToCallbacks()
        Dim f As New HostForm()
        f.setFormName("Win")
        f.addWidget("", "Button", "Button1")
        f.addWidget("", "CheckBox", "CheckBox1")
        For Each evt As String In New String() {"LeftMouseButtonDownEvent", "KeyPressedEvent", "KeyReleasedEvent", "CheckedChangedEvent",
                                                "DragDropEvent", "ContextMenuEvent", "FormClosedEvent"}
            f.addEventCallback("Comp", evt, "", "", False)
        Next
        f.Show()
        Dim b As Control = f.Controls("Button1")
        f.simulateClick(b, 1)
        Raise(b, "OnKeyDown", New KeyEventArgs(Keys.A))
        Raise(b, "OnKeyPress", New KeyPressEventArgs("a"c))
        Raise(b, "OnKeyUp", New KeyEventArgs(Keys.A))
        CType(f.Controls("CheckBox1"), CheckBox).Checked = True

        Dim windex() As Integer = Nothing
        f.widgetNameToWindex("Button1", windex)
        f.setWidgetDynamicPropertyValue(windex, "Text", Nothing, "Go", True)
        Dim text As String = Nothing
        f.getWidgetDynamicPropertyValue(windex, "Text", Nothing, text)
        Assert.AreEqual("Go|Go", b.Text & "|" & text)

        ' A drop is allowed only where a rule says so.
        f.addDragDropRule("Button1", "Text", "Copy")
        Dim onButton As New DragEventArgs(New DataObject(DataFormats.Text, "hello"), 8, 5, 5, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
        Raise(b, "OnDragEnter", onButton)
        Dim onCheckBox As New DragEventArgs(New DataObject(DataFormats.Text, "hello"), 8, 5, 5, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
        Raise(f.Controls("CheckBox1"), "OnDragEnter", onCheckBox)
        Assert.AreEqual(New DragDropEffects() {DragDropEffects.Copy, DragDropEffects.None}, New DragDropEffects() {onButton.Effect, onCheckBox.Effect})
        Raise(b, "OnDragDrop", onButton)
        Dim src, dest, sel, srcPath, destPath, type, data, command As String
        f.getDragDropEvent(src, dest, sel, srcPath, destPath, type, data, command)
        Assert.AreEqual("Button1 Text hello Copy", dest & " " & type & " " & data & " " & command)

        ' The menu runs its own loop until its first item is clicked, as a user would.
        Dim item As Point = f.PointToScreen(New Point(20, 18))
        Dim clicker As New Threading.Thread(Sub()
                                                Threading.Thread.Sleep(500)
                                                Process.Start("xdotool", "mousemove " & item.X & " " & item.Y & " click 1").WaitForExit()
                                            End Sub)
        clicker.Start()
        f.showContextMenu(New String() {"Open", "Save"}, 10, 10)
        f.Close()
        Assert.AreEqual(New String() {"Comp LeftMouseButtonDownEvent Button1  0 ", "Comp KeyPressedEvent Button1  65 ",
                                      "Comp KeyReleasedEvent Button1  97 ", "Comp CheckedChangedEvent CheckBox1  0 ",
                                      "Comp DragDropEvent Button1 Go 0 hello", "Comp ContextMenuEvent Win Open 0 ", "Comp FormClosedEvent   0 "}, f.Events)
    End Sub

    <Test>
    Public Sub DesignerAddsAWebBrowserThatNavigatesInRunMode()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "runmode-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "a.txt"), "page a")
        File.WriteAllText(Path.Combine(dir, "b.txt"), "page b")
        Using f As New HostForm()
            f.setEditMode(True)
            f.Show()
            Dim name As String = f.addWidget("AxWebBrowser", 20, 20, True)
            Dim windex() As Integer = Nothing
            f.widgetNameToWindex(name, windex)
            Dim props() As PD_WidgetMgr.WidgetProperty = Nothing
            Dim count As Integer
            f.getWidgetPropertyList(windex, props, count)
            Assert.AreEqual("AxWebBrowser1", Array.Find(props, Function(p) p.name = "Name").value)

            f.setEditMode(False)
            f.setWidgetDynamicPropertyValue(windex, "URL", Nothing, Path.Combine(dir, "a.txt"), False)
            f.setWidgetDynamicPropertyValue(windex, "URL", Nothing, Path.Combine(dir, "b.txt"), False)
            f.setWidgetDynamicPropertyValue(windex, "GoBack", Nothing, Nothing, True)
            Dim web As AxSHDocVw.AxWebBrowser = f.Controls(name)
            Assert.AreEqual(Path.Combine(dir, "a.txt"), web.LocationURL)
        End Using
        Directory.Delete(dir, True)
    End Sub

End Class
