/*
 * Loads module assemblies from the folder of MainForm's assembly and binds their static functions
 * to delegates of matching signature, char* for UTF-16 text and sbyte* for ANSI. Widgets go in as
 * GCHandle pointers made by Handle, and Press answers a dialog that a call opens and waits on. The
 * tests then read back the widgets, the cursor, the file system and the fields of 002 that hold
 * MainForm's console and status bar.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using NUnit.Framework;
using VisualProgrammer;
using Widgets;

// The UI layer (001, 002, 004, 007), called by name as the engine calls it, on real windows.
[TestFixture]
public unsafe class UiLayerTests
{
	delegate void SetIP(void* p);
	delegate void PanelWrite(uint index, char* str);
	delegate void TextWrite(sbyte* str, bool colorRed);
	delegate int Ask(sbyte* mesg, sbyte* title, bool cancelButton);
	delegate void WidgetColor(void* widget, sbyte* text, sbyte* colorName);
	delegate void PathDo(char* path);
	delegate byte PathTest(char* path);
	delegate void PathCopy(char* destPath, char* srcPath);

	static Type Module(string part) =>
		Assembly.LoadFrom(Path.Combine(Path.GetDirectoryName(typeof(MainForm).Assembly.Location), part + ".dll")).GetType("Module");

	/// <summary>
	/// CreateDelegate throws if the function's signature does not match the delegate type.
	/// </summary>
	static T Entry<T>(string part, string name) where T : class =>
		Delegate.CreateDelegate(typeof(T), Module(part).GetMethod(name, BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic)) as T;

	/// <summary>
	/// Wraps the object in a GCHandle and passes its pointer, the form in which these functions
	/// take widgets.
	/// </summary>
	static void* Handle(object o) => GCHandle.ToIntPtr(GCHandle.Alloc(o)).ToPointer();

	static sbyte* Ansi(string s) => (sbyte*)Marshal.StringToHGlobalAnsi(s);

	// Presses the button with this caption on the window that opens next.
	static void Press(string caption)
	{
		// The tick comes through the message loop that the modal dialog runs while the call
		// blocks; stopping at once means one press only, on the last open form, and First throws
		// if no button has the caption.
		var timer = new Timer { Interval = 200 };
		timer.Tick += (s, e) =>
		{
			timer.Stop();
			Form box = Application.OpenForms.Cast<Form>().Last();
			box.Controls.OfType<Button>().First(b => b.Text == caption).PerformClick();
		};
		timer.Start();
	}

	[Test]
	public void StatusBarWritesShowInPanelsAndInRedOrBlack()
	{
		var panels = new StatusBar { ShowPanels = true };
		panels.Panels.Add("");
		panels.Panels.Add("");
		Entry<SetIP>("002_part", "VP_setStatusBarIP")(Handle(panels));
		fixed (char* text = "saved")
		{
			Entry<PanelWrite>("002_part", "VP_statusBarWrite")(1, text);
			// Index 2 is past the two panels: it adds no panel and leaves both texts as they were.
			Entry<PanelWrite>("002_part", "VP_statusBarWrite")(2, text);
		}
		Assert.AreEqual(new[] { "", "saved" }, panels.Panels.Cast<StatusBarPanel>().Select(p => p.Text));

		var bar = new StatusBar();
		Entry<SetIP>("007_part", "VP_setStatusBarIp")(Handle(bar));
		Entry<TextWrite>("007_part", "VP_statusBarWrite")(Ansi("failed"), true);
		Assert.AreEqual(new object[] { "failed", Color.Red }, new object[] { bar.Text, bar.ForeColor });
		Entry<TextWrite>("007_part", "VP_statusBarWrite")(Ansi("done"), false);
		Assert.AreEqual(new object[] { "done", Color.Black }, new object[] { bar.Text, bar.ForeColor });
	}

	[Test]
	public void MessageBoxAnswersOneForOkAndZeroForCancel()
	{
		Ask ask = Entry<Ask>("007_part", "VP_MessageBox");
		Press("OK");
		Assert.AreEqual(1, ask(Ansi("Go on?"), Ansi("Run"), true));
		Press("Cancel");
		Assert.AreEqual(0, ask(Ansi("Go on?"), Ansi("Run"), true));
		// No Press is queued, so with a null message the call must return 0 without waiting on a
		// button.
		Assert.AreEqual(0, ask(null, Ansi("Run"), true));
	}

	[Test]
	public void WidgetTextAndColourAndCursors()
	{
		var label = new Label();
		Entry<WidgetColor>("004_part", "setWidgetForeColor")(Handle(label), Ansi("Ready"), Ansi("Green"));
		Assert.AreEqual(new object[] { "Ready", Color.Green }, new object[] { label.Text, label.ForeColor });
		// A handle to a plain object rather than a widget: the call must only return without
		// throwing.
		Entry<WidgetColor>("004_part", "setWidgetForeColor")(Handle(new object()), Ansi("Lost"), Ansi("Red"));

		Entry<Action>("002_part", "VP_setWaitCursor")();
		Assert.AreEqual(Cursors.WaitCursor, Cursor.Current);
		Entry<Action>("002_part", "VP_setDefaultCursor")();
		Assert.AreEqual(Cursors.Default, Cursor.Current);
	}

	[Test]
	public void DirectoryAndFileHelpersWorkOnRealPaths()
	{
		// A fresh folder under the temp path, deleted with all it holds in the finally block.
		string root = Path.Combine(Path.GetTempPath(), "uilayer-" + Guid.NewGuid().ToString("N"));
		string dir = Path.Combine(root, "a", "b"), src = Path.Combine(root, "src.txt"), dest = Path.Combine(dir, "dest.txt");
		PathTest dirExist = Entry<PathTest>("002_part", "VP_dirExist"), pathExist = Entry<PathTest>("002_part", "VP_pathExist");
		try
		{
			fixed (char* d = dir, s = src, t = dest)
			{
				// Creates a and b below a root that does not yet exist.
				Entry<PathDo>("002_part", "VP_createDir")(d);
				File.WriteAllText(src, "data");
				Entry<PathCopy>("002_part", "VP_copyFile")(t, s);
				// dirExist answers 1 for the folder; pathExist answers 0 for it and 1 for the
				// copied file.
				Assert.AreEqual(new[] { 1, 0, 1 }, new[] { dirExist(d), pathExist(d), pathExist(t) });
				// Null paths must pass without throwing.
				Entry<PathCopy>("002_part", "VP_copyFile")(null, s);
				Entry<PathDo>("002_part", "VP_createDir")(null);
			}
			Assert.AreEqual("data", File.ReadAllText(dest));
			Assert.AreEqual(new[] { 0, 0 }, new[] { dirExist(null), pathExist(null) });
		}
		finally
		{
			Directory.Delete(root, true);
		}
	}

	[Test]
	public void ServiceListClosesOnEnterAndOnDoubleClick()
	{
		using (var form = new Form())
		{
			// One round closes by the Enter key's release, the other by a double click, each on a
			// new list in the same form.
			foreach (bool enter in new[] { true, false })
			{
				var list = new ListBox();
				form.Controls.Add(list);
				var selector = new VP_ServSelListBox { m_lb = list, m_form = form };
				if (enter) selector.keyUp(list, new KeyEventArgs(Keys.Return));
				else selector.doubleClick(list, EventArgs.Empty);
				Assert.IsTrue(list.IsDisposed && form.Controls.Count == 0 && selector.m_lb == null);
			}
		}
	}

	// The running program: 002 holds the console and the status bar that AppManager handed over.
	[Test]
	public void ProgramHandsItsConsoleAndStatusBarTo002()
	{
		using (var form = new MainForm())
		{
			form.Show();
			// Mono's FieldInfo.GetValue crashes on a set pointer field, so the field is read by a method of its own.
			object Held(string field)
			{
				// A dynamic method that skips visibility checks loads the private static field
				// with ldsfld; the IntPtr it holds is turned back from a GCHandle into its object.
				var read = new System.Reflection.Emit.DynamicMethod("read", typeof(IntPtr), Type.EmptyTypes, typeof(UiLayerTests).Module, true);
				var il = read.GetILGenerator();
				il.Emit(System.Reflection.Emit.OpCodes.Ldsfld, Module("002_part").GetField(field, BindingFlags.Static | BindingFlags.NonPublic));
				il.Emit(System.Reflection.Emit.OpCodes.Ret);
				return GCHandle.FromIntPtr(((Func<IntPtr>)read.CreateDelegate(typeof(Func<IntPtr>)))()).Target;
			}
			Assert.AreSame(form.Console, Held("em"));
			Assert.AreSame(form.StatusBar, Held("er"));
			fixed (char* text = "Compiled")
				Entry<PanelWrite>("002_part", "VP_statusBarWrite")(0, text);
			Assert.AreEqual("Compiled", form.StatusBar.Panels[0].Text);
			form.Close();
		}
	}

	// Command Stack opens the viewer through 001's editor; with no program its list is empty. The
	// editor redraws on a chosen command and clears the list on a purge.
	[Test]
	public void CommandStackOpensTheViewerThroughTheEditor()
	{
		using (var form = new MainForm())
		{
			form.Show();
			string seen = null;
			// editCmdStack below waits while the viewer is open, so this tick does the viewer's
			// work, recording the list's count before and after a purge.
			var timer = new Timer { Interval = 300 };
			timer.Tick += (s, e) =>
			{
				timer.Stop();
				var viewer = Application.OpenForms.OfType<VP_CmdStackViewer>().Single();
				var list = (ListBox)viewer.Controls.Find("ListBox_CmdList", true)[0];
				seen = list.Items.Count.ToString();
				viewer.addItem("Add Sum");
				list.SelectedIndex = 0;
				((Button)viewer.Controls.Find("Button_UndoRedoCmd", true)[0]).PerformClick();
				// Queued before the purge click, so the window opened after it is answered Yes.
				Press("Yes");
				((Button)viewer.Controls.Find("Button_PurgeStack", true)[0]).PerformClick();
				seen += " " + list.Items.Count;
				viewer.Close();
			};
			timer.Start();
			form.App.editCmdStack();
			timer.Dispose();
			Assert.AreEqual("0 0", seen);
			form.Close();
		}
	}
}
