Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Threading
Imports obvafen

' obvafen's form designer and property pages and lists, tried on real windows under Xvfb
' with the mouse and keys driven by xdotool.
<TestFixture, Apartment(ApartmentState.STA)>
Public Class DesignerTests

    ' The host's part, as the engine plays it for 013's pd_wformx: it keeps the executed commands and
    ' hands them back to undo and redo.
    Private Class pd_wformx
        Inherits PD_WinForm
        Private ReadOnly m_done As New List(Of WFORM_CMD_STRUCT)
        Private ReadOnly m_undone As New List(Of WFORM_CMD_STRUCT)
        Protected Overrides Sub addWinFormCommand(ByVal cmdType As WFORM_CMD_TYPE, ByVal formName As String, ByRef cmd As WFORM_CMD_STRUCT)
            Dim fromList As List(Of WFORM_CMD_STRUCT) = If(cmdType = WFORM_CMD_TYPE.CMD_TYPE_UNDO, m_done, m_undone)
            If cmdType = WFORM_CMD_TYPE.CMD_TYPE_EXECUTED Then
                m_done.Add(cmd)
                m_undone.Clear()
            ElseIf fromList.Count > 0 Then
                Dim c As WFORM_CMD_STRUCT = fromList(fromList.Count - 1)
                fromList.RemoveAt(fromList.Count - 1)
                If cmdType = WFORM_CMD_TYPE.CMD_TYPE_UNDO Then
                    undo(c)
                    m_undone.Add(c)
                Else
                    redo(c)
                    m_done.Add(c)
                End If
            End If
        End Sub
    End Class

    Private Shared ReadOnly Kinds() As String = {"Button", "CheckBox", "ComboBox", "DataGrid", "GroupBox", "Label", "ListBox",
        "ListView", "MonthCalendar", "NumericUpDown", "Panel", "PictureBox", "ProgressBar", "RadioButton", "RichTextBox",
        "Splitter", "StatusBar", "TabControl", "TabPage", "TextBox", "ToolBar", "TrackBar", "TreeView", "AxWebBrowser"}
    Private ReadOnly Forms As New List(Of Form)

    Private Shared Sub Pump(ByVal ms As Integer)
        For i As Integer = 1 To ms \ 10
            Application.DoEvents()
            Thread.Sleep(10)
        Next
    End Sub

    ' inLoop handles the input in Application.Run's message loop, the program's: unlike DoEvents, it
    ' hands a key to the focused widget's ProcessDialogKey first.
    Private Shared Sub Xdotool(ByVal args As String, Optional ByVal inLoop As Boolean = False)
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        If Not inLoop Then
            Pump(150)
            Return
        End If
        Dim context As New ApplicationContext()
        Using t As New Windows.Forms.Timer() With {.Interval = 150}
            AddHandler t.Tick, Sub() context.ExitThread()
            t.Start()
            Application.Run(context)
        End Using
    End Sub

    Private Shared Sub Click(ByVal c As Control, ByVal pt As Point, Optional ByVal clicks As Integer = 1)
        pt = c.PointToScreen(pt)
        Xdotool("mousemove " & pt.X & " " & pt.Y & " click --repeat " & clicks & " 1")
    End Sub

    ' Presses at a and releases at b, moving in between (both in c's client coordinates).
    Private Shared Sub Drag(ByVal c As Control, ByVal a As Point, ByVal b As Point)
        a = c.PointToScreen(a)
        b = c.PointToScreen(b)
        Xdotool("mousemove " & a.X & " " & a.Y & " mousedown 1")
        Xdotool("mousemove " & (a.X + b.X) \ 2 & " " & (a.Y + b.Y) \ 2)
        Xdotool("mousemove " & b.X & " " & b.Y & " mouseup 1")
    End Sub

    Private Function NewForm() As pd_wformx
        Dim f As New pd_wformx()
        f.setFormName("Form1")
        f.Location = New Point(0, 0)
        f.ClientSize = New Size(600, 500)
        f.setEditMode(True)
        f.Show()
        Forms.Add(f)
        Pump(300)
        ' The keys go to the window with the input focus, which a closed form took with it.
        Xdotool("windowfocus " & f.Handle.ToInt64())
        Return f
    End Function

    ' A TabPage is added on the tab strip of a new TabControl; every other kind at (100, 100).
    Private Shared Function Add(ByVal f As PD_WinForm, ByVal kind As String) As Control
        Dim name As String
        If kind = "TabPage" Then
            Dim tabs As Control = PD_WidgetTools.nameToWidget(f.addWidget("TabControl", 100, 100, True), f, f)
            name = f.addWidget(kind, tabs.Right - 10, tabs.Top + 5, True)
            CType(tabs, TabControl).SelectedIndex = 1
        Else
            name = f.addWidget(kind, 100, 100, True)
        End If
        Pump(200)
        Return PD_WidgetTools.nameToWidget(name, f, f)
    End Function

    ' A click selects; a TabControl is clicked on its tab strip, as its page covers the rest. Mono's
    ' StatusBar raises no MouseDown before it has panels, so it is caught with a selection rectangle.
    Private Shared Sub SelectWidget(ByVal f As PD_WinForm, ByVal w As Control, Optional ByVal clicks As Integer = 1)
        If TypeOf w Is StatusBar Then
            Drag(f, New Point(200, w.Top - 30), New Point(250, w.Top + 10))
        ElseIf TypeOf w Is TabControl Then
            Click(w.Parent, New Point(w.Right - 10, w.Top + 5), clicks)
        Else
            Click(w, New Point(w.Width \ 2, w.Height \ 2), clicks)
        End If
    End Sub

    Private Shared Function Count(ByVal c As Control, ByVal kind As String) As Integer
        Dim n As Integer = 0
        For Each child As Control In c.Controls
            If child.GetType().Name = kind Then n += 1
            n += Count(child, kind)
        Next
        Return n
    End Function

    Private Shared Function PropertyPage() As PD_WidgetMgr
        For Each o As Form In Application.OpenForms
            If TypeOf o Is PD_WidgetMgr Then Return CType(o, PD_WidgetMgr)
        Next
        Return Nothing
    End Function

    Private Shared Function Grid(ByVal c As Control) As PropertyGrid
        If TypeOf c Is PropertyGrid Then Return CType(c, PropertyGrid)
        For Each child As Control In c.Controls
            Dim g As PropertyGrid = Grid(child)
            If Not IsNothing(g) Then Return g
        Next
        Return Nothing
    End Function

    Private Shared Function PropertyText(ByVal o As Object, ByVal name As String) As String
        Dim d As PropertyDescriptor = TypeDescriptor.GetProperties(o)(name)
        Return d.Converter.ConvertToInvariantString(d.GetValue(o))
    End Function

    ' Forms are hidden, not disposed: Mono still paints a deleted widget, whose handler reads its form.
    <TearDown>
    Public Sub HideForms()
        For Each f As Form In Forms
            f.Hide()
        Next
        Forms.Clear()
        Pump(100)
    End Sub

    <Test>
    Public Sub EachWidgetKindIsSelectedMovedResizedNudgedDeletedUndoneAndPasted()
        For Each kind As String In Kinds
            Dim f As pd_wformx = NewForm()
            If kind = "Button" Then Assert.AreSame(f.getGridImage(), f.BackgroundImage, "the grid")
            Dim w As Control = Add(f, kind)
            Dim docked As Boolean = w.Dock <> DockStyle.None Or TypeOf w Is TabPage
            SelectWidget(f, w)
            Dim at As Point = w.Location
            Xdotool("key ctrl+Right")
            If Not docked Then Assert.AreEqual(at.X + 1, w.Left, kind & " nudged")
            If Not docked Then
                Drag(w.Parent, New Point(w.Left - 4, w.Top + w.Height \ 4), New Point(w.Left + 26, w.Top + w.Height \ 4 + 20))
                Assert.AreEqual(New Point(at.X + 31, at.Y + 20), w.Location, kind & " moved")
            End If
            ' A docked widget's right handle lies off the form, but for the splitter's; a month calendar keeps its size.
            If Not docked Or TypeOf w Is Splitter Then
                Dim width As Integer = w.Width
                Drag(w.Parent, New Point(w.Right + 4, w.Top + w.Height \ 2), New Point(w.Right + 29, w.Top + w.Height \ 2))
                If Not TypeOf w Is MonthCalendar Then Assert.AreEqual(width + 25, w.Width, kind & " resized")
            End If
            Xdotool("key Delete")
            Assert.IsNull(PD_WidgetTools.nameToWidget(w.Name, f, f), kind & " deleted")
            Xdotool("key ctrl+z")
            w = PD_WidgetTools.nameToWidget(w.Name, f, f)
            Assert.IsNotNull(w, kind & " undone")
            Xdotool("key ctrl+y")
            Assert.IsNull(PD_WidgetTools.nameToWidget(w.Name, f, f), kind & " redone")
            Xdotool("key ctrl+z")
            w = PD_WidgetTools.nameToWidget(w.Name, f, f)
            SelectWidget(f, w)
            Xdotool("key ctrl+c")
            ' The copy goes where the mouse is: a TabPage onto its TabControl's strip.
            Dim pasteAt As Point = f.PointToScreen(If(kind = "TabPage", New Point(w.Parent.Right - 10, w.Parent.Top + 5), New Point(450, 350)))
            Xdotool("mousemove " & pasteAt.X & " " & pasteAt.Y & " mousemove " & pasteAt.X + 1 & " " & pasteAt.Y)
            Dim before As Integer = Count(f, kind)
            Xdotool("key ctrl+v")
            Assert.AreEqual(before + 1, Count(f, kind), kind & " pasted")
            f.Hide()
        Next
    End Sub

    <Test>
    Public Sub CtrlClickAndShiftRectangleSelectSeveralWidgets()
        Dim f As pd_wformx = NewForm()
        Dim a As Control = Add(f, "Button")
        Dim b As Control = PD_WidgetTools.nameToWidget(f.addWidget("TextBox", 100, 200, True), f, f)
        SelectWidget(f, a)
        ' The clicked button has the focus: Ctrl/Alt+arrows go to its KeyDown, not on to the text box.
        Xdotool("key ctrl+Right alt+Down", True)
        Assert.AreEqual(New Point(101, 110), a.Location, "nudged")
        Xdotool("keydown ctrl")
        SelectWidget(f, b)
        Xdotool("keyup ctrl key ctrl+Down")
        Assert.AreEqual({111, 201}, {a.Top, b.Top})
        Xdotool("keydown shift")
        Drag(f, New Point(a.Left + 5, a.Top + 5), New Point(b.Left + 5, b.Top + 5))
        Xdotool("keyup shift key Delete")
        Assert.AreEqual(0, f.Controls.Count)
        Xdotool("key ctrl+z")
        Assert.AreEqual(2, f.Controls.Count)
        ' Undoing a move of a widget that is gone leaves the form's events on.
        Dim gone As New PD_WinForm.WFORM_CMD_STRUCT With {.mCmd = PD_WinForm.WFORM_CMD.CMD_TRANS_WIDGETS, .numWidgets = 1,
                                                          .curDescs = {New PD_WinForm.WIDGET_DESC With {.widgetName = "Gone"}}}
        f.undo(gone)
        Assert.IsTrue(f.getEnableEvents(), "events after the undo")
    End Sub

    ' Each kind's page opens on a double-click (the StatusBar's follows the selection from the form's
    ' page); a value set through its grid changes the widget, and the widget's property list set on
    ' a new form's widget of that kind gives the same value.
    <Test>
    Public Sub EachKindsPropertyPageEditsTheWidgetAndItsPropertyListRebuildsIt()
        For Each kind As String In Kinds
            Dim f As pd_wformx = NewForm()
            Dim w As Control = Add(f, kind)
            If kind = "StatusBar" Then f.openPropertyPage()
            SelectWidget(f, w, 2)
            Pump(300)
            Dim page As PD_WidgetMgr = PropertyPage()
            Assert.IsNotNull(page, kind & " page")
            Dim name As String = If(kind = "ProgressBar", "Maximum", If(kind = "TabControl", "HotTrack", "BackColor"))
            Dim value As String = If(kind = "ProgressBar", "50", If(kind = "TabControl", "True", "Red"))
            ' The grid lists only the rows its wrapper marks AlwaysVisible, the ones that reach the widget.
            Assert.IsTrue(Grid(page).BrowsableAttributes.Contains(New AlwaysVisibleAttribute()), kind & " rows")
            Dim wrapper As Object = Grid(page).SelectedObject
            Dim d As PropertyDescriptor = TypeDescriptor.GetProperties(wrapper)(name)
            d.SetValue(wrapper, d.Converter.ConvertFromInvariantString(value))
            Assert.AreEqual(value, PropertyText(w, name), kind & " edited")
            If kind = "ComboBox" Then
                Dim other As New ComboBox()
                other.Items.AddRange(New Object() {"a", "b"})
                TypeDescriptor.GetProperties(wrapper)("Items").SetValue(wrapper, other.Items)
                Assert.AreEqual(New Object() {"a", "b"}, New System.Collections.ArrayList(CType(w, ComboBox).Items), kind & " items")
            End If
            If kind = "Button" Then
                ' Ctrl+Z in the grid undoes one edit: Z's key-up, with Ctrl still down, passes the grid too.
                d.SetValue(wrapper, d.Converter.ConvertFromInvariantString("Blue"))
                Click(Grid(page), New Point(Grid(page).Width \ 2, 60))
                Xdotool("keydown ctrl key z keyup ctrl")
                Assert.AreEqual(value, PropertyText(w, name), kind & " undone once")
            End If
            ' The grid's right alignment is the text box's and up-down's own Right.
            If kind = "TextBox" Or kind = "NumericUpDown" Then
                TypeDescriptor.GetProperties(wrapper)("TextAlign").SetValue(wrapper, ContentAlignment.MiddleRight)
                Assert.AreEqual({"MiddleRight", "Right"}, {PropertyText(wrapper, "TextAlign"), PropertyText(w, "TextAlign")}, kind & " aligned")
            End If
            If kind = "TextBox" Then CType(w, TextBox).Multiline = True
            If kind = "RichTextBox" Then CType(w, RichTextBox).WordWrap = False
            page.Close()
            Dim formList(), list(), formList2(), list2() As PD_WidgetMgr.WidgetProperty
            Dim n As Integer
            f.getPropertyList(formList, n)
            f.getWidgetPropertyList(w, list, n)
            Dim bounds As Rectangle = w.Bounds
            f.Hide()
            ' Rebuilt from its lists before it shows, as the engine does, the form shows their sizes and
            ' gives the same lists back, so a second save and rebuild changes nothing.
            Dim f2 As New pd_wformx()
            f2.setEditMode(True)
            f2.setPropertyList(formList)
            f2.setFormName("Form1")
            Dim w2 As Control = Add(f2, kind)
            f2.setWidgetPropertyList(w2, list)
            f2.Show()
            Forms.Add(f2)
            Pump(300)
            Assert.AreEqual(value, PropertyText(w2, name), kind & " rebuilt")
            If kind = "TextBox" Then Assert.IsTrue(CType(w2, TextBox).Multiline, kind & " multiline")
            If kind = "RichTextBox" Then Assert.IsFalse(CType(w2, RichTextBox).WordWrap, kind & " word wrap")
            Assert.AreEqual({f.Size, bounds}, {f2.Size, w2.Bounds}, kind & " sizes")
            f2.getPropertyList(formList2, n)
            f2.getWidgetPropertyList(w2, list2, n)
            Assert.AreEqual({formList, list}, {formList2, list2}, kind & " saved again")
            f2.Hide()
        Next
        ' The menu editor saves a form with a menu at the height its property list gives.
        Dim mf As pd_wformx = NewForm()
        mf.Menu = New MainMenu({New MenuItem("File")})
        Using menus As New PD_MenuItemMgr()
            menus.setControl(mf, True)
            Dim sizeY As String = menus.getProperty("SizeY").value
            menus.saveControlUI()
            Assert.AreEqual(sizeY, menus.getProperty("SizeY").value, "menu form height")
        End Using
        ' A form that does not scale keeps that in its property list.
        mf.setDynamicPropertyValue("AutoScale", Nothing, "FALSE", False)
        Dim formProps() As PD_WidgetMgr.WidgetProperty = Nothing
        Dim numProps As Integer
        mf.getPropertyList(formProps, numProps)
        Assert.AreEqual("FALSE", Array.Find(formProps, Function(p) p.name = "AutoScale").value, "form not scaled")
        ' A toolbar whose image list is none of the form's saves without an image list.
        Dim bar As ToolBar = CType(Add(mf, "ToolBar"), ToolBar)
        bar.ImageList = New ImageList()
        Using bars As New PD_ToolBarMgr()
            bars.setForm(DirectCast(mf, PD_WinForm))
            bars.setControl(bar, False)
            Assert.IsTrue(bars.saveControlUI(), "toolbar saved")
            Assert.IsNull(bars.getPropertyValue("ImageList"), "toolbar image list")
        End Using
    End Sub

    <Test>
    Public Sub ManagersGiveTheirOwnDefaultsAfterTheCommonOnes()
        Using f As New PD_WinForm()
            Assert.AreEqual("10", f.getWidgetDefPropValue("TrackBar", "Maximum"))
            Assert.AreEqual("13", f.getWidgetDefPropValue("ListBox", "ItemHeight"))
            Assert.AreEqual("TRUE", f.getWidgetDefPropValue("ListBox", "Enabled"))
            Assert.AreEqual("TRUE", f.getWidgetDefPropValue("Form", "AutoScale"))
        End Using
    End Sub

    <Test>
    Public Sub ListBoxBorderStyleAndColumnWidthComeBackFromItsPropertyList()
        Dim f As pd_wformx = NewForm()
        Dim box As ListBox = CType(Add(f, "ListBox"), ListBox)
        box.BorderStyle = BorderStyle.None
        box.ColumnWidth = 50
        Dim list() As PD_WidgetMgr.WidgetProperty = Nothing
        Dim n As Integer
        f.getWidgetPropertyList(box, list, n)
        Dim box2 As ListBox = CType(Add(NewForm(), "ListBox"), ListBox)
        CType(box2.FindForm(), PD_WinForm).setWidgetPropertyList(box2, list)
        Assert.AreEqual(BorderStyle.None, box2.BorderStyle)
        Assert.AreEqual(50, box2.ColumnWidth)
    End Sub

    ' A node path lists one index a level, each followed by a separator.
    <Test>
    Public Sub TreeNodePathsFindTheSameNodesInARebuiltTree()
        Dim f As pd_wformx = NewForm()
        Dim tree As TreeView = CType(Add(f, "TreeView"), TreeView)
        tree.Nodes.Add("A").Nodes.AddRange({New TreeNode("A1"), New TreeNode("A2")})
        tree.Nodes.Add("B")
        Dim list() As PD_WidgetMgr.WidgetProperty = Nothing
        Dim n As Integer
        f.getWidgetPropertyList(tree, list, n)
        Dim f2 As pd_wformx = NewForm()
        Dim tree2 As TreeView = CType(Add(f2, "TreeView"), TreeView)
        f2.setWidgetPropertyList(tree2, list)
        Dim windex() As Integer = Nothing
        f2.widgetNameToWindex(tree2.Name, windex)
        f2.setWidgetDynamicPropertyValue(windex, "NodeChecked", "0 1 ", "TRUE", False)
        Assert.IsTrue(tree2.Nodes(0).Nodes(1).Checked)
        Assert.IsFalse(tree2.Nodes(0).Nodes(0).Checked)
        tree2.Nodes(1).Checked = True
        Dim value As String = Nothing
        f2.getWidgetDynamicPropertyValue(windex, "NodeChecked", "1 ", value)
        Assert.AreEqual("TRUE", value)
    End Sub
End Class
