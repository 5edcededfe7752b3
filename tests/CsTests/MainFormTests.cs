using System;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using NUnit.Framework;
using VisualProgrammer;
using Widgets;

// The program's main window over AppManager, the binder and the engine's stand-in, as a user drives it.
[TestFixture]
public class MainFormTests
{
	MainForm form;

	[SetUp]
	public void Open()
	{
		form = new MainForm();
		form.Show();
		Application.DoEvents();
	}

	// Closing asks whether to save a modified program; the question is dismissed.
	[TearDown]
	public void Close()
	{
		Timer closer = OnDialog(dialog => { });
		form.Close();
		closer.Stop();
	}

	// Runs action on each dialog that opens over the main window, then closes it if it is still open;
	// once: only on the first.
	static Timer OnDialog(Action<Form> action, bool once = true)
	{
		var timer = new Timer { Interval = 300 };
		timer.Tick += (s, e) =>
		{
			Form dialog = Application.OpenForms.Cast<Form>().LastOrDefault(f => !(f is MainForm) && f.Visible);
			if (dialog == null) return;
			if (once) timer.Stop();
			action(dialog);
			if (dialog.Visible) dialog.Close();
		};
		timer.Start();
		return timer;
	}

	static T Field<T>(object owner, string name) =>
		(T)owner.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).GetValue(owner);

	[Test]
	public void StartHandsOverTheConsoleAndCloseTakesItBack()
	{
		form.App.writeToConsole("started");
		Assert.AreEqual("started", form.Console.Text);
		Assert.AreEqual("Stopped", form.StatusBar.Panels[1].Text);
		TextBox console = form.Console;
		form.Close();
		form.App.writeToConsole("closed");
		Assert.AreEqual("started", console.Text);
	}

	// The canvas's OpenGL window: opened on the canvas at load, sized with it, closed with the window.
	[Test]
	public void CanvasOpensResizesAndClosesItsOpenGLWindow()
	{
		Assert.AreEqual(form.Canvas.Handle, form.Ogl.getHWND());
		form.Width += 100;
		Application.DoEvents();
		Assert.AreEqual(form.Canvas.Width, Type.GetType("pdblend.AppWrapper, pdblend").GetField("width", BindingFlags.Static | BindingFlags.NonPublic).GetValue(null));
		form.Close();
		Assert.AreEqual(IntPtr.Zero, form.Ogl.getHWND());
	}

	[Test]
	public void EveryMenuRunsItsJob()
	{
		Timer closer = OnDialog(dialog => { }, false);
		foreach (MenuItem menu in form.Menu.MenuItems)
			foreach (MenuItem item in menu.MenuItems)
				if (item.Text != "E&xit") item.PerformClick();
		closer.Stop();
		Assert.IsTrue(form.Visible);
	}

	[Test]
	public void RunMenuShowsTheProgramState()
	{
		MenuItem run = form.Menu.MenuItems[1];
		run.MenuItems[0].PerformClick();
		Assert.AreEqual("Running", form.StatusBar.Panels[1].Text);
		run.MenuItems[4].PerformClick();
		Assert.AreEqual("Stopped", form.StatusBar.Panels[1].Text);
	}

	[Test]
	public void SettingsDialogSetsStartDirAndArguments()
	{
		string dir = AppDomain.CurrentDomain.BaseDirectory;
		OnDialog(dialog =>
		{
			Field<TextBox>(dialog, "_TextBox_StartDir").Text = dir;
			Field<TextBox>(dialog, "_TextBox_CommandLineArgs").Text = "-v input.txt";
			Field<Button>(dialog, "_OK").PerformClick();
		});
		form.EditProgramSettings();
		Assert.AreEqual(dir, form.App.getStartDir());
		Assert.AreEqual("-v input.txt", form.App.getCommandLineArgs());

		OnDialog(dialog => Field<TextBox>(dialog, "_TextBox_StartDir").Text = "/elsewhere");
		form.EditProgramSettings();
		Assert.AreEqual(dir, form.App.getStartDir());
	}

	[Test]
	public void SearchDialogEventsReachTheEngine()
	{
		VP_SearchDialog dialog = form.ShowSearchDialog();
		Field<TextBox>(dialog, "_TextBox_Search").Text = "old";
		dialog.addItem("Comp1", 0, 0, "old text");
		Field<Button>(dialog, "_Search").PerformClick();
		Assert.AreEqual(0, dialog.getNumItems());

		dialog.addItem("Comp1", 0, 0, "old text");
		dialog.setSelectionIndex(0);
		Field<Button>(dialog, "_Replace").PerformClick();
		Assert.AreEqual(Color.Red, Field<ListView>(dialog, "_ListView").Items[0].ForeColor);
		Assert.AreEqual(-1, dialog.getSelectionIndex());
	}

	// A click on the canvas, then a key pressed and released there with xdotool: the engine hears both, with the
	// key's code.
	[Test]
	public void KeysAfterACanvasClickReachTheEngine()
	{
		Point at = form.Canvas.PointToScreen(new Point(form.Canvas.Width / 2, form.Canvas.Height / 2));
		NetLayerTests.Xdotool($"mousemove {at.X} {at.Y} click 1 keydown shift+a");
		Assert.IsTrue(NetLayerTests.Within(() => form.App.keyIsDown((int)Keys.A)));
		NetLayerTests.Xdotool("keyup shift+a");
		Assert.IsTrue(NetLayerTests.Within(() => !form.App.keyIsDown((int)Keys.A)));
	}

	// File > Print with the print dialog's OK: the job goes to the default printer, cups-pdf (.ci/run), which
	// writes it to ~/PDF.
	[Test]
	public void FilePrintPrintsAPage()
	{
		string dir = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF");
		Func<int> count = () => System.IO.Directory.Exists(dir) ? System.IO.Directory.GetFiles(dir, "*.pdf").Length : 0;
		int before = count();
		OnDialog(dialog => dialog.AcceptButton.PerformClick());
		form.Menu.MenuItems[0].MenuItems.Cast<MenuItem>().First(item => item.Text == "&Print...").PerformClick();
		for (int i = 0; i < 150 && count() == before; i++) System.Threading.Thread.Sleep(200);
		Assert.Greater(count(), before, "no PDF from the job: cups with its cups-pdf default printer (.ci/run)?");
	}
}
