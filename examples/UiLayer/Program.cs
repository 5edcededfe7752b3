// The UI layer (001, 002, 004, 007) is the managed code that the native engine calls: the engine
// hands it the handles of its windows (GCHandle.ToIntPtr values) and calls its entry points by name.
// This example does that part and no more: it makes a window, hands in its handles, calls each
// entry point with what it made and prints what comes back.
using System;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace UiLayerExample
{
	static unsafe class Program
	{
		delegate void SetIP(void* p);
		delegate void PanelWrite(uint index, char* str);
		delegate void TextWrite(sbyte* str, bool colorRed);
		delegate int Ask(sbyte* mesg, sbyte* title, bool cancelButton);
		delegate void WidgetColor(void* widget, sbyte* text, sbyte* colorName);
		delegate void PathDo(char* path);
		delegate byte PathTest(char* path);
		delegate void PathCopy(char* destPath, char* srcPath);

		// The entry point of this name in a part's Module.
		static T Entry<T>(string part, string name) where T : class
		{
			string file = Path.Combine(Path.GetDirectoryName(typeof(Program).Assembly.Location), part + ".dll");
			MethodInfo method = Assembly.LoadFrom(file).GetType("Module").GetMethod(name, BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic);
			return Delegate.CreateDelegate(typeof(T), method) as T;
		}

		static void* Handle(object o) => GCHandle.ToIntPtr(GCHandle.Alloc(o)).ToPointer();

		static sbyte* Ansi(string s) => (sbyte*)Marshal.StringToHGlobalAnsi(s);

		[STAThread]
		static void Main()
		{
			var form = new Form { Text = "UI layer", Size = new Size(520, 320) };
			var console = new TextBox { Multiline = true, Dock = DockStyle.Fill };
			var widget = new Label { Dock = DockStyle.Top, Text = "a widget" };
			var services = new ListBox { Dock = DockStyle.Right, Width = 140 };
			services.Items.AddRange(new object[] { "Add", "Subtract" });
			var panels = new StatusBar { ShowPanels = true };
			panels.Panels.Add(new StatusBarPanel { AutoSize = StatusBarPanelAutoSize.Spring });
			panels.Panels.Add(new StatusBarPanel { AutoSize = StatusBarPanelAutoSize.Contents });
			var textBar = new StatusBar();
			form.Controls.AddRange(new Control[] { console, services, widget, textBar, panels });

			// The handles, as the engine hands them to 001, 002 and 007.
			Entry<SetIP>("002_part", "VP_setMainFormIP")(Handle(form));
			Entry<SetIP>("002_part", "VP_setTextBoxIP")(Handle(console));
			Entry<SetIP>("002_part", "VP_setStatusBarIP")(Handle(panels));
			Entry<SetIP>("007_part", "VP_setMainFormIp")(Handle(form));
			Entry<SetIP>("007_part", "VP_setTextBoxIp")(Handle(console));
			Entry<SetIP>("007_part", "VP_setStatusBarIp")(Handle(textBar));
			Entry<SetIP>("001_part", "VP_uiLayerAppCallbackObjSetIP")(Handle(new UICallbackObject()));

			// 001's service-selection list box: Enter or a double-click ends the choice and closes it.
			var selector = new VP_ServSelListBox { m_lb = services, m_form = form, m_oldServiceName = "Add" };
			services.DoubleClick += selector.doubleClick;
			services.KeyUp += selector.keyUp;
			services.Disposed += (s, e) => Console.WriteLine("service list closed");

			form.Shown += (s, e) =>
			{
				fixed (char* text = "panel 1, written by 002")
					Entry<PanelWrite>("002_part", "VP_statusBarWrite")(1, text);
				Entry<TextWrite>("007_part", "VP_statusBarWrite")(Ansi("written in red by 007"), true);
				Entry<WidgetColor>("004_part", "setWidgetForeColor")(Handle(widget), Ansi("blue, through 004"), Ansi("Blue"));

				Entry<Action>("002_part", "VP_setWaitCursor")();
				Console.WriteLine("cursor: " + Cursor.Current);
				Entry<Action>("002_part", "VP_setDefaultCursor")();
				Console.WriteLine("cursor: " + Cursor.Current);

				string dir = Path.Combine(Path.GetTempPath(), "uilayer-example", "sub");
				string src = Path.Combine(Path.GetTempPath(), "uilayer-example", "a.txt");
				string dest = Path.Combine(dir, "b.txt");
				fixed (char* d = dir, sf = src, df = dest)
				{
					Entry<PathDo>("002_part", "VP_createDir")(d);
					File.WriteAllText(src, "copied by 002");
					Entry<PathCopy>("002_part", "VP_copyFile")(df, sf);
					Console.WriteLine("dir exists: " + Entry<PathTest>("002_part", "VP_dirExist")(d) + ", copy exists: "
						+ Entry<PathTest>("002_part", "VP_pathExist")(df) + ", null path: " + Entry<PathTest>("002_part", "VP_pathExist")(null));
				}

				int answer = Entry<Ask>("007_part", "VP_MessageBox")(Ansi("OK answers 1, Cancel 0."), Ansi("UI layer"), true);
				Console.WriteLine("message box: " + answer);
				console.Text = "Choose a service with Enter or a double-click; close the window to end.";
			};
			Application.Run(form);
		}
	}
}
