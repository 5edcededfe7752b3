/*
 * Drives form descriptions built by Host.Describe through Host.Call commands and checks the
 * resulting forms, events and window globals, then the pen, brush, icon, image and image-list
 * depositories. Most form tests build a fresh description with Orders, reach its form through
 * Host.Form or getForm, and end with destroyForm. Event tests clear Host.Events before acting and
 * compare the recorded strings in order, so the order of the calls is part of what is checked.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using NUnit.Framework;
using WinRuntimeExample;

// The window runtime (013) as the engine drives it, through the example's engine part: form descriptions to
// pd_wformx forms, their events and the window globals; the depositories.
[TestFixture]
public unsafe class WinRuntimeTests
{
	/// <summary>
	/// Held so the teardown can kill the same process the setup started.
	/// </summary>
	Process windowManager;

	// Minimizing and maximizing need a window manager on the display.
	[OneTimeSetUp]
	public void StartWindowManager() => windowManager = Process.Start(new ProcessStartInfo("openbox") { UseShellExecute = false, RedirectStandardError = true });

	/// <summary>
	/// Runs once, after every test in the fixture has finished.
	/// </summary>
	[OneTimeTearDown]
	public void StopWindowManager() => windowManager.Kill();

	/// <summary>
	/// Builds a fresh description on each call. The form's own properties come as alternating name
	/// and value strings, then one type-and-properties pair per widget. The okButton and amount
	/// widgets are the controls the first test expects back, and okButton is what the event tests
	/// target.
	/// </summary>
	static IntPtr Orders() => Host.Describe(new[] { "Name", "Orders", "Text", "Orders", "SizeX", "300", "SizeY", "200" },
		("Button", new[] { "Name", "okButton", "Text", "OK" }), ("TextBox", new[] { "Name", "amount", "Text", "12" }));

	[Test]
	public void DescribedFormComesUpWithItsWidgetsAndFollowsTheWindowCommands()
	{
		IntPtr desc = Orders();
		Form form = Host.Form(desc);
		Assert.AreEqual("pd_wformx", form.GetType().Name);
		// Controls are compared as sorted "name text" strings, so the order in which the widgets
		// were added does not matter.
		Assert.AreEqual(new[] { "amount 12", "okButton OK" }, form.Controls.Cast<Control>().Select(c => c.Name + " " + c.Text).OrderBy(s => s));
		Assert.AreEqual(1, Host.Call("showForm", desc));
		// The form is placed with 100, 100, 500, 400 and 10. The bounds checked below, 110, 110,
		// 490, 390, are that rectangle shrunk by 10 on every side.
		Assert.AreEqual(1, Host.Call("placeForm", desc, 100, 100, 500, 400, 10));
		// Visibility, bounds and window state are only read after Pump has run.
		Host.Pump();
		Assert.IsTrue(form.Visible);
		Assert.AreEqual(Rectangle.FromLTRB(110, 110, 490, 390), form.Bounds);
		Host.Call("minimizeForm", desc);
		Host.Pump();
		Assert.AreEqual(FormWindowState.Minimized, form.WindowState);
		Host.Call("restoreForm", desc);
		Host.Pump();
		Assert.AreEqual(FormWindowState.Normal, form.WindowState);
		Host.Call("maximizeForm", desc);
		Host.Pump();
		// The maximized size is checked as at least the primary screen width, not as an exact
		// size.
		Assert.GreaterOrEqual(form.Width, Screen.PrimaryScreen.Bounds.Width);
		Assert.AreEqual(1, Host.Call("hideForm", desc));
		Assert.IsFalse(form.Visible);
		// After destroyForm, the form object is disposed and isFormCreated gives 0 for the same
		// description.
		Assert.AreEqual(1, Host.Call("destroyForm", desc));
		Assert.IsTrue(form.IsDisposed);
		Assert.AreEqual(0, Host.Call("isFormCreated", desc));
	}

	[Test]
	public void RaisedEventGoesToARegisteredConsumingCallbackElseToTheHandler()
	{
		IntPtr desc = Orders();
		// The handler is given before the form is made, the callback object after.
		Host.Call("setEvtHandler", desc, Host.EventHandler());
		Host.Call("getForm", desc);
		Host.Call("setEvtCallback", desc, Host.EventCallback());
		// Registers the okClicked callback for left clicks on okButton, with an empty fourth
		// string and 1 as the last value. The recorded events show that such a click then reaches
		// the callback and never the handler.
		Host.Call("registerEvent", desc, Host.W("okClicked"), Host.W("LeftMouseButtonDownEvent"), Host.W("okButton"), Host.W(""), (byte)1);
		// Drops anything recorded while the form was being set up.
		Host.Events.Clear();
		Assert.AreEqual(1, Host.RaiseEvent(desc, "LeftMouseButtonDownEvent", "Orders", "okButton", 5, 6));
		Host.RaiseEvent(desc, "LeftMouseButtonDownEvent", "Orders", "amount", 7, 8);
		Host.Call("unregisterEvent", desc, Host.W("okClicked"), Host.W("LeftMouseButtonDownEvent"), Host.W("okButton"), Host.W(""), (byte)1);
		Host.RaiseEvent(desc, "LeftMouseButtonDownEvent", "Orders", "okButton", 1, 2);
		// The first okButton click goes to okClicked only. The click on the unregistered amount
		// widget goes to the handler with its 7,8 position. After unregisterEvent, the okButton
		// click at 1,2 reaches the handler.
		Assert.AreEqual(new[] { "okClicked Orders okButton LeftMouseButtonDownEvent", "handler Orders amount LeftMouseButtonDownEvent 7,8",
			"handler Orders okButton LeftMouseButtonDownEvent 1,2" }, Host.Events);
		Host.Call("destroyForm", desc);
	}

	// The engine's command and name-changed handlers hear of the designer's edits once set; its closing handler may
	// keep the form open, its closed handler hears of the close once, and a component registered for the close request
	// gets it in run mode.
	[Test]
	public void CommandsRenamesAndClosesGoToTheEnginesHandlers()
	{
		IntPtr desc = Orders();
		var form = (obvafen.PD_WinForm)Host.Form(desc);
		Host.Events.Clear();
		// The first label is added before the command handler is set, so only the second one,
		// Label2, appears in the expected records.
		form.setEditMode(true);
		form.addWidget("Label", 20, 120, true);
		Host.Call("setCmdHandler", desc, Host.CommandHandler());
		Host.Call("setWidgetNameChangedHandler", desc, Host.NameChangedHandler());
		int[] windex = null;
		// addWidget returns the new widget's name, and widgetNameToWindex turns it into the index
		// array that setWidgetProperty takes.
		form.widgetNameToWindex(form.addWidget("Label", 20, 150, true), ref windex);
		var name = new obvafen.PD_WidgetMgr.WidgetProperty { name = "Name", value = "total" };
		form.setWidgetProperty(windex, "Name", ref name);
		form.setEditMode(false);
		Host.Call("setClosingHandler", desc, Host.ClosingHandler());
		Host.Call("setClosedHandler", desc, Host.ClosedHandler());
		Host.Call("setEvtCallback", desc, Host.EventCallback());
		Host.Call("registerEvent", desc, Host.W("closeAsked"), Host.W("FormCloseRequestEvent"), Host.W(""), Host.W(""), (byte)1);
		Host.Call("showForm", desc);
		// With CloseAnswer 0 the closing handler keeps the form open, so it is still visible after
		// the first Close. With 1, the second Close disposes it. Each attempt reaches the
		// closeAsked callback before the closing handler, and the closed handler is recorded once.
		Host.CloseAnswer = 0;
		form.Close();
		Assert.IsTrue(form.Visible);
		Host.CloseAnswer = 1;
		form.Close();
		Assert.IsTrue(form.IsDisposed);
		Assert.AreEqual(new[] { "command Orders CMD_TYPE_EXECUTED CMD_ADD_WIDGETS Label2", "renamed Orders Label2 total",
			"closeAsked Orders  FormCloseRequestEvent", "closing Orders: kept open", "closeAsked Orders  FormCloseRequestEvent",
			"closing Orders: closes", "closed Orders" }, Host.Events);
		Host.Call("destroyForm", desc);
	}

	// Without a live form, events and window commands give 0 and updates 1; showing creates the form.
	[Test]
	public void FormCallsWithoutALiveForm()
	{
		IntPtr desc = Orders();
		Assert.AreEqual(0, Host.RaiseEvent(desc, "LeftMouseButtonDownEvent", "Orders", "okButton", 0, 0));
		Assert.AreEqual(0, Host.Call("hideForm", desc));
		// Setting the form pointer also gives 0 when no form is live.
		Assert.AreEqual(0, Host.Call("setWinFormIntPtr", desc, IntPtr.Zero));
		Assert.AreEqual(1, Host.Call("updateForm", desc));
		// destroyForm still gives 1 for a description whose form was never made.
		Assert.AreEqual(1, Host.Call("destroyForm", desc));
		Assert.AreEqual(1, Host.Call("showForm", desc));
		Assert.AreEqual(1, Host.Call("isFormCreated", desc));
		Host.Call("destroyForm", desc);
	}

	[Test]
	public void WindowCountAndMainWindowGlobals()
	{
		// The count is read first because descriptions from earlier tests stay counted. Only the
		// increase by 2 is checked.
		uint count = (uint)Host.Call("PD_getNumWindowDescs");
		IntPtr first = Orders(), second = Orders();
		Assert.AreEqual(count + 2, Host.Call("PD_getNumWindowDescs"));
		// Marking the second description as main clears the flag on the first, so isMainWindow
		// gives 0 for first and 1 for second.
		Host.Call("setMainWindow", first, (byte)1);
		Host.Call("setMainWindow", second, (byte)1);
		Assert.AreEqual(new[] { 0, 1 }, new[] { first, second }.Select(d => (int)(byte)Host.Call("isMainWindow", d)));
		// The form that getForm returns goes to getWinFormIntPtr, and that pointer is then stored
		// and read back as the main-form global.
		IntPtr formIp = (IntPtr)Host.Call("getWinFormIntPtr", (IntPtr)Host.Call("getForm", second));
		Host.Call("PD_setMainFormIp", formIp);
		Host.Call("PD_setWinHwnd", Host.Form(second).Handle);
		Assert.AreEqual(formIp, Host.Call("PD_getMainFormIp"));
		Assert.AreEqual(Host.Form(second).Handle, Host.Call("PD_getWinHwnd"));
		Host.Call("destroyForm", second);
	}

	[Test]
	public void PensAndBrushesAreAddedFoundAndDeleted()
	{
		Pen pen = new Pen(Color.Red, 2);
		// Depository handles are ints. brush is declared here so its address can take the handle
		// the brush call writes.
		int handle = (int)Host.Call("addPen", pen), brush;
		Assert.AreSame(pen, Host.Call("getPen", handle));
		// Deleting with true returns true, and the handle then looks up as null.
		Assert.IsTrue((bool)Host.Call("deletePen", handle, true));
		Assert.IsNull(Host.Call("getPen", handle));
		// The call writes the new brush's handle through the pointer and returns 1. Argument 2
		// gives a SolidBrush.
		Assert.AreEqual(1, Host.Call("PD_addNewBrushToBrushDepository", 2, (IntPtr)(&brush)));
		Assert.IsInstanceOf<SolidBrush>(Host.Call("getBrush", brush));
		Assert.AreEqual(1, Host.Call("PD_deleteBrushFromBrushDepository", brush, (byte)1));
		Assert.IsNull(Host.Call("getBrush", brush));
	}

	[Test]
	public void DepositoriesRefuseNullAndOutOfRangeArguments()
	{
		int brush;
		Assert.AreEqual(-1, Host.Call("addPen", new object[] { null }));
		Assert.IsNull(Host.Call("getPen", -1));
		Assert.IsFalse((bool)Host.Call("deletePen", -1, true));
		// Argument 99 makes the call return 11 and write -1 as the handle.
		Assert.AreEqual(11, Host.Call("PD_addNewBrushToBrushDepository", 99, (IntPtr)(&brush)));
		Assert.AreEqual(-1, brush);
		Assert.AreEqual(0, Host.Call("PD_deleteBrushFromBrushDepository", -1, (byte)0));
		Assert.AreEqual(-1, Host.Call("pd_addIconToIconDepository", new object[] { null }));
		Assert.IsNull(Host.Call("pd_getIconFromIconDepository", -1));
		// A null image with argument 0 and a bitmap with argument 1 are both refused with -1.
		Assert.AreEqual(-1, Host.Call("pd_addImageToImageDepository", 0, null));
		Assert.AreEqual(-1, Host.Call("pd_addImageToImageDepository", 1, new Bitmap(2, 2)));
		Assert.IsFalse((bool)Host.Call("pd_addImageListToImageListDepository", null, "none"));
		Assert.IsNull(Host.Call("pd_getImageListNameFromListIndex", -1));
	}

	/// <summary>
	/// Paints a 16 by 16 bitmap in one color and wraps its icon handle. Two calls with the same
	/// color give icons of the same content.
	/// </summary>
	static Icon IconOf(Color color)
	{
		Bitmap b = new Bitmap(16, 16);
		using (Graphics g = Graphics.FromImage(b)) g.Clear(color);
		return Icon.FromHandle(b.GetHicon());
	}

	/// <summary>
	/// Same idea without the icon: an 8 by 8 bitmap filled with one color.
	/// </summary>
	static Bitmap ImageOf(Color color)
	{
		Bitmap b = new Bitmap(8, 8);
		using (Graphics g = Graphics.FromImage(b)) g.Clear(color);
		return b;
	}

	// The form's image and icon functions go to the shared depositories, which keep one entry per content.
	[Test]
	public void IconsImagesAndImageListsThroughTheForm()
	{
		IntPtr desc = Orders();
		var form = (obvafen.PD_WinForm)Host.Form(desc);
		// The depositories are shared, so counts are read at the start and compared against that.
		int icons = form.getNumIconsInIconDepository();
		int icon = form.addIconToIconDepository(IconOf(Color.Blue));
		// Adding the same content again returns the existing handle. Two blue icons and one green
		// icon therefore grow the count by 2.
		Assert.AreEqual(icon, form.addIconToIconDepository(IconOf(Color.Blue)));
		int other = form.addIconToIconDepository(IconOf(Color.Green));
		Assert.AreNotEqual(icon, other);
		Assert.AreEqual(icons + 2, Host.Call("pd_getNumIconsInIconDepository"));
		Assert.IsTrue(form.deleteIconFromIconDepository(icon, true));
		Assert.IsNull(form.getIconFromIconDepository(icon));
		Assert.AreEqual(other, form.getIconHandleFromIconDepository(form.getIconFromIconDepository(other)));

		int image = form.addImageToImageDepository(ImageOf(Color.Red));
		// A second red image returns the handle of the first, while yellow gets a new one.
		Assert.AreEqual(image, form.addImageToImageDepository(ImageOf(Color.Red)));
		Assert.AreNotEqual(image, form.addImageToImageDepository(ImageOf(Color.Yellow)));
		Assert.IsTrue(form.deleteImageFromImageDepository(image, true));
		Assert.IsNull(form.getImageFromImageDepository(image));

		ImageList list = new ImageList();
		int lists = form.getNumImageListsInImageListDepository();
		Assert.IsTrue((bool)Host.Call("pd_addImageListToImageListDepository", list, "toolbar"));
		// A second list under a name already in use is refused.
		Assert.IsFalse((bool)Host.Call("pd_addImageListToImageListDepository", new ImageList(), "toolbar"));
		ImageList found = null;
		string name = null;
		// The entry just added sits at index lists, the count before it was added.
		Assert.IsTrue(form.getImageListEntryFromImageListDepository(lists, ref found, ref name));
		Assert.AreEqual("toolbar", name);
		Assert.AreSame(list, found);
		// The same list under a second name: a delete takes out its first entry only.
		Assert.IsTrue((bool)Host.Call("pd_addImageListToImageListDepository", list, "menu"));
		Assert.IsTrue((bool)Host.Call("pd_deleteImageListFromImageListDepository", list, false));
		Assert.AreSame(list, Host.Call("pd_getImageListFromImageListDepository", "menu"));
		Assert.IsTrue((bool)Host.Call("pd_deleteImageListFromImageListDepository", list, true));
		Assert.IsNull(Host.Call("pd_getImageListFromImageListDepository", "toolbar"));
		// After both deletes, the list count is back to its starting value.
		Assert.AreEqual(lists, form.getNumImageListsInImageListDepository());
		Host.Call("destroyForm", desc);
	}
}
