/*
 * Drives AppManager through its public calls the way the program does, and checks what each call
 * returns or changes. The tests cover several areas: the program's modified flag across new,
 * toggle, save and open; the run, step, continue and terminate flow; canvas key callbacks and
 * toggles; dictionary queries on an empty palette; console output; and string and null handling.
 * NUnit uses one fixture instance for all of these tests, so they share the single AppManager
 * field. Tests that depend on program state begin with newProgram.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using AppWrapper;
using NUnit.Framework;

// AppManager through the binder and the engine's stand-in, as the program drives them.
[TestFixture]
public class AppManagerTests
{
	/// <summary>
	/// One instance serves every test in the fixture, so settings can carry over from one test to
	/// the next.
	/// </summary>
	AppManager app = new AppManager();

	/// <summary>
	/// Wraps a managed control or bitmap in a GCHandle and passes its pointer to calls that take an
	/// object by IntPtr. The object stays reachable for as long as the handle exists.
	/// </summary>
	static IntPtr Handle(object o) => GCHandle.ToIntPtr(GCHandle.Alloc(o));

	[Test]
	public void ProgramFilesKeepTheModifiedFlag()
	{
		app.newProgram();
		Assert.IsFalse(app.programIsModified());
		bool shown = app.doShowProgCommentOnLoad();
		// The toggle returns the new setting, so it differs from the value read just before, and
		// the change marks the program modified.
		Assert.AreNotEqual(shown, app.toggleShowProgCommentOnLoad());
		Assert.IsTrue(app.programIsModified());
		// Save without a path asks for one; the dialog is cancelled, so the program stays modified.
		var timer = new Timer { Interval = 500 };
		// The modal save dialog is the last open form. It runs its own message loop, so this tick
		// fires while saveProgram waits and closes the dialog, which cancels the save.
		timer.Tick += (s, e) => { timer.Stop(); Application.OpenForms[Application.OpenForms.Count - 1].Close(); };
		timer.Start();
		app.saveProgram();
		Assert.IsTrue(app.programIsModified());
		// Once the program has a path, the later saveProgram writes there without asking and
		// clears the modified flag.
		app.openProgram("/tmp/prog.vpp");
		app.editProgramComment();
		app.toggleShowProgCommentOnLoad();
		app.saveProgram();
		Assert.IsFalse(app.programIsModified());
		app.createNewProgram();
		app.closeProgram(false);
		app.buildEXE();
	}

	[Test]
	public void RunStepContinueTerminate()
	{
		app.newProgram();
		// Hands over the list view that displays breakpoints before the program runs.
		app.setBPListViewerIP(Handle(new ListView()));
		Assert.IsTrue(app.runProgram());
		Assert.IsTrue(app.programIsRunning());
		Assert.IsFalse(app.programIsAtBreakpoint());
		Assert.IsTrue(app.terminateProgram());
		Assert.IsFalse(app.programIsRunning());
		// Unlike runProgram, a step run stops at a breakpoint straight away.
		Assert.IsTrue(app.stepRunProgram());
		Assert.IsTrue(app.programIsAtBreakpoint());
		Assert.IsTrue(app.continueStepRunProgram());
		Assert.IsTrue(app.continueProgram());
		Assert.IsFalse(app.programIsAtBreakpoint());
		app.editBreakpoint();
		app.disableAllBreakpoints();
		app.deleteAllBreakpoints();
		Assert.AreEqual(0, app.getCurrentCompPreWait() + app.getCurrentCompPostWait());
		app.editCurCompArgs();
		app.compViewerUpdate();
		app.hardTerminateProgram();
		Assert.IsFalse(app.programIsRunning());
	}

	[Test]
	public void CanvasKeysTogglesAndSelection()
	{
		// Key 17 is the Control key, and the fifth argument marks it as down. The key-up callback
		// with that flag off releases it again.
		app.handleCallback(IntPtr.Zero, AppManager.UI_KEY_DOWN, 17, false, true, false, 5, 5);
		Assert.IsTrue(app.keyIsDown(17));
		app.handleCallback(IntPtr.Zero, AppManager.UI_KEY_UP, 17, false, false, false, 5, 5);
		Assert.IsFalse(app.keyIsDown(17));
		// Calling each toggle twice gives opposite values, which leaves the setting where it was.
		Assert.AreNotEqual(app.toggleSmartLink(), app.toggleSmartLink());
		Assert.AreNotEqual(app.toggleDragRefresh(), app.toggleDragRefresh());
		Assert.AreNotEqual(app.toggleDrawSelectedLinksOnly(), app.toggleDrawSelectedLinksOnly());
		app.drawProgram();
		app.activateZoom(true);
		app.activatePan(false);
		app.frameAllComponents();
		app.frameSelectedComponents();
		app.recomputeLinks();
		app.nestComponents();
		app.unNestComponents();
		app.setNestingLevel(1);
		app.incrementNestLevel();
		app.decrementNestLevel();
		Assert.AreEqual(0, app.getMaxNestingLevel());
		app.selectComponent("Start", true);
		app.selectComponent(false);
		Assert.AreEqual(0, app.numSelectedComps(true));
		Assert.IsFalse(app.startCompSelectedAlone());
		app.printProgram(IntPtr.Zero, false, true, 10, 10, 10, 10);
	}

	[Test]
	public void EmptyPaletteAddsNothing()
	{
		app.newProgram();
		// An empty palette has no categories, so an unknown name gives -1. Indexes past the end
		// give empty strings and zero counts rather than failing.
		Assert.AreEqual(0, app.getNumDictCat());
		Assert.AreEqual(-1, app.getDictionaryCatIndex("Math"));
		Assert.AreEqual("", app.getDictCatName(0));
		Assert.AreEqual(0, app.getNumDictCatComps(0));
		Assert.AreEqual("", app.getDictCatCompDesc(0, 0));
		Assert.AreEqual(0, app.getNumDictCompServices(0, 0));
		Assert.AreEqual("", app.getDictCompServiceName(0, 0, 0) + app.getDictCompServiceDesc(0, 0, 0));
		Assert.AreEqual("", app.getDictCompHelpText(0, 0) + app.getDictCompSCPGuid(0, 0));
		// Adding a component from an empty palette changes nothing, so the modified flag stays
		// off.
		app.addComponent(0, 0, 20, 20);
		Assert.IsFalse(app.programIsModified());
		app.loadSCP();
		// Each image gets the next index, so the second one is one more than the first.
		Assert.AreEqual(app.addSCPImageToDepository(Handle(new System.Drawing.Bitmap(16, 16))) + 1,
			app.addSCPImageToDepository(Handle(new System.Drawing.Bitmap(16, 16))));
		app.runSCPIP();
	}

	[Test]
	public void ConsoleWriteAppendAboutHelp()
	{
		var console = new TextBox();
		app.setTextBoxIP(Handle(console));
		app.writeToConsole("one");
		app.appendToConsole(" two");
		Assert.AreEqual("one two", console.Text);
		Assert.IsNotEmpty(app.getAboutMessage());
		app.showHelp("Contents");
		app.showHelpIndex("Index");
	}

	[Test]
	public void StringsCrossAsWideCopies()
	{
		// Characters outside ASCII round-trip unchanged, so the string crosses as wide characters.
		app.setCommandLineArgs("ü ✓ 漢");
		Assert.AreEqual("ü ✓ 漢", app.getCommandLineArgs());
	}

	[Test]
	public void UnsetSettingsReadAsNull()
	{
		app.newProgram();
		Assert.IsNull(app.getStartDir());
		Assert.IsNull(app.getCommandLineArgs());
	}

	[Test]
	public void NullStringsAreNotPassedOn()
	{
		var console = new TextBox();
		app.setTextBoxIP(Handle(console));
		app.writeToConsole("kept");
		// A null string is ignored, so the console keeps "kept".
		app.writeToConsole(null);
		app.appendToConsole(null);
		Assert.AreEqual("kept", console.Text);
		app.setStartDir("/kept");
		app.setStartDir(null);
		Assert.AreEqual("/kept", app.getStartDir());
		Assert.IsFalse(app.replaceDataPortText(null, 0, "new", "old", false));
		app.openDataPortEditor(null, 0, true);
	}

	[Test]
	public void SearchAndReplaceFindNothing()
	{
		var dialog = new Form();
		app.searchDataPortText(Handle(dialog), "text", true, false);
		Assert.IsFalse(app.replaceDataPortText("Comp1", 0, "new", "old", true));
		// A negative port index also returns false.
		Assert.IsFalse(app.replaceDataPortText("Comp1", -1, "new", "old", true));
		app.replaceAllDataPort("new", "old", false);
		app.selectComponent("Comp1", true);
		app.openDataPortEditor("Comp1", 0, true);
	}
}
