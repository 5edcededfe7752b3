// Window runtime example (013): does the engine's part and no more. It describes forms as the engine
// does (a property list and widgets), registers them and calls the runtime's entry points, which the
// engine reaches by name; the engine's own lists and strings are its stand-in (stubs/pdblend).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using pdblend;

namespace WinRuntimeExample
{
	public static unsafe class Host
	{
		static readonly Type module = Assembly.Load("013_part").GetType("Module", true);
		static readonly List<Delegate> kept = new List<Delegate>();
		// What the engine's event handler and callback object were told.
		public static readonly List<string> Events = new List<string>();

		// The runtime's entry point of that name whose parameters take these arguments (IntPtr for a pointer).
		public static object Call(string name, params object[] args)
		{
			MethodInfo m = module.GetMethods().First(x => x.Name == name && x.GetParameters().Length == args.Length &&
				x.GetParameters().Zip(args, (p, a) => p.ParameterType.IsPointer ? a is IntPtr : a == null || p.ParameterType.IsInstanceOfType(a)).All(b => b));
			object result = m.Invoke(null, m.GetParameters().Zip(args, (p, a) => a).ToArray());
			return result is Pointer ? (IntPtr)Pointer.Unbox(result) : result;
		}

		static IntPtr Zeroed(int size)
		{
			IntPtr p = Marshal.AllocHGlobal(size);
			for (int i = 0; i < size; i++) Marshal.WriteByte(p, i, 0);
			return p;
		}

		static void Str(IntPtr s, string value)
		{
			fixed (char* c = value) _013_part.bqf((void*)s, c);
		}

		// Fills a property list (a list of name and value wide strings) from name, value, name, value, ...
		static void* Props(void* list, string[] nameValues)
		{
			for (int i = 0; i < nameValues.Length; i += 2)
			{
				IntPtr prop = Zeroed(24);
				Str(prop, nameValues[i]);
				Str(prop + 12, nameValues[i + 1]);
				_013_part.listAdd(list, (void*)prop);
			}
			return list;
		}

		// A registered form description (its handlers from 128) with its property list and its widgets (type name and
		// property list each).
		public static IntPtr Describe(string[] formProps, params (string type, string[] props)[] widgets)
		{
			IntPtr desc = Zeroed(176);
			Call("setPropertyList", desc, (IntPtr)Props(_013_part.NewList(), formProps));
			void* list = _013_part.NewList();
			foreach (var w in widgets)
			{
				IntPtr widget = Zeroed(60);
				Props(_013_part.apk((void*)(widget + 8), 0, 0), w.props);
				Str(widget + 48, w.type);
				_013_part.listAdd(list, (void*)widget);
			}
			Call("setWidgetList", desc, (IntPtr)list);
			Call("registerFormDesc", desc);
			return desc;
		}

		// The managed form behind a description's form, as getWinFormIntPtr hands it over.
		public static Form Form(IntPtr desc) =>
			(Form)GCHandle.FromIntPtr((IntPtr)Call("getWinFormIntPtr", (IntPtr)Call("getForm", desc))).Target;

		[UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet = CharSet.Unicode)]
		delegate int EventFunc(IntPtr self, string eventID, string formName, string objName, string selection, int mouseX, int mouseY, int mouseWheel, int keyID, byte shift, byte ctrl, byte alt, string aux1, string aux2);
		[UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet = CharSet.Unicode)]
		delegate int CallbackFunc(IntPtr self, string compName, string eventID, string formName, string objName, string selection, int mouseX, int mouseY, int mouseWheel, int keyID, byte shift, byte ctrl, byte alt, string aux1, string aux2);

		// A native object whose first word points to its table of functions.
		static IntPtr NativeObject(Delegate func)
		{
			kept.Add(func);
			IntPtr table = Marshal.AllocHGlobal(IntPtr.Size), obj = Marshal.AllocHGlobal(IntPtr.Size);
			Marshal.WriteIntPtr(table, Marshal.GetFunctionPointerForDelegate(func));
			Marshal.WriteIntPtr(obj, table);
			return obj;
		}
		public static IntPtr EventHandler() => NativeObject(new EventFunc((self, id, form, obj, sel, x, y, w, k, s, c, a, a1, a2) => { Events.Add($"handler {form} {obj} {id} {x},{y}"); return 1; }));
		public static IntPtr EventCallback() => NativeObject(new CallbackFunc((self, comp, id, form, obj, sel, x, y, w, k, s, c, a, a1, a2) => { Events.Add($"{comp} {form} {obj} {id}"); return 1; }));

		[UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet = CharSet.Unicode)]
		delegate int FormFunc(IntPtr self, string formName);
		[UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet = CharSet.Unicode)]
		delegate int CommandFunc(IntPtr self, string formName, int cmdType, IntPtr cmd);
		[UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet = CharSet.Unicode)]
		delegate int RenameFunc(IntPtr self, string formName, string oldName, string newName);

		// The closing handler's answer: 0 keeps the form open.
		public static int CloseAnswer;
		public static IntPtr ClosingHandler() => NativeObject(new FormFunc((self, form) => { Events.Add($"closing {form}: {(CloseAnswer == 0 ? "kept open" : "closes")}"); return CloseAnswer; }));
		public static IntPtr ClosedHandler() => NativeObject(new FormFunc((self, form) => { Events.Add($"closed {form}"); return 1; }));
		// A command comes as a GCHandle of the form's command.
		public static IntPtr CommandHandler() => NativeObject(new CommandFunc((self, form, type, cmd) =>
		{
			var c = (obvafen.PD_WinForm.WFORM_CMD_STRUCT)GCHandle.FromIntPtr(cmd).Target;
			Events.Add($"command {form} {(obvafen.PD_WinForm.WFORM_CMD_TYPE)type} {c.mCmd} {c.newDescs?[0].widgetName}");
			return 1;
		}));
		public static IntPtr NameChangedHandler() => NativeObject(new RenameFunc((self, form, oldName, newName) => { Events.Add($"renamed {form} {oldName} {newName}"); return 1; }));

		// A wide string of the engine's, for the entry points that take characters.
		public static IntPtr W(string s) => Marshal.StringToHGlobalUni(s);

		public static object RaiseEvent(IntPtr desc, string eventID, string formName, string objName, int x, int y) =>
			Call("raiseEvent", desc, W(eventID), W(formName), W(objName), W(""), x, y, 0, 0, (byte)0, (byte)0, (byte)0, W(""), W(""));

		// Lets the window manager carry a window command out.
		public static void Pump()
		{
			for (int i = 0; i < 20; i++, System.Threading.Thread.Sleep(20)) Application.DoEvents();
		}

		[STAThread]
		static void Main()
		{
			IntPtr desc = Describe(new[] { "Name", "Orders", "Text", "Orders", "SizeX", "300", "SizeY", "200" },
				("Button", new[] { "Name", "okButton", "Text", "OK", "PosX", "20", "PosY", "30", "SizeX", "80", "SizeY", "25" }),
				("TextBox", new[] { "Name", "amount", "Text", "12", "PosX", "20", "PosY", "80", "SizeX", "100", "SizeY", "20" }));
			Call("setMainWindow", desc, (byte)1);
			Call("setEvtHandler", desc, EventHandler());
			Form form = Form(desc);
			Call("PD_setMainFormIp", (IntPtr)Call("getWinFormIntPtr", (IntPtr)Call("getForm", desc)));
			Console.WriteLine("{0} {1}: {2}; main: {3}; windows: {4}", form.GetType().Name, form.Name,
				string.Join(", ", form.Controls.Cast<Control>().Select(c => c.GetType().Name + " " + c.Name)), Call("isMainWindow", desc), Call("PD_getNumWindowDescs"));
			Call("setEvtCallback", desc, EventCallback());
			Call("registerEvent", desc, W("okClicked"), W("LeftMouseButtonDownEvent"), W("okButton"), W(""), (byte)1);
			Call("showForm", desc);
			Call("placeForm", desc, 100, 100, 500, 400, 10);
			Pump();
			Console.WriteLine("shown at {0}", form.Bounds);
			foreach (string command in new[] { "minimizeForm", "restoreForm", "maximizeForm" })
			{
				Call(command, desc);
				Pump();
				Console.WriteLine("{0}: {1} {2}", command, form.WindowState, form.Bounds);
			}
			Events.Clear();
			RaiseEvent(desc, "LeftMouseButtonDownEvent", "Orders", "okButton", 5, 6);
			RaiseEvent(desc, "KeyPressedEvent", "Orders", "amount", 0, 0);
			Console.WriteLine(string.Join("\n", Events));
			Call("hideForm", desc);
			Console.WriteLine("hidden: {0}", !form.Visible);

			// In edit mode, a widget added and one renamed go to the command and name-changed handlers.
			Call("setCmdHandler", desc, CommandHandler());
			Call("setWidgetNameChangedHandler", desc, NameChangedHandler());
			var wform = (obvafen.PD_WinForm)form;
			Events.Clear();
			wform.setEditMode(true);
			int[] windex = null;
			wform.widgetNameToWindex(wform.addWidget("Label", 20, 120, true), ref windex);
			var newName = new obvafen.PD_WidgetMgr.WidgetProperty { name = "Name", value = "total" };
			wform.setWidgetProperty(windex, "Name", ref newName);
			wform.setEditMode(false);
			Console.WriteLine(string.Join("\n", Events));
			// Back in run mode, a close request goes to a registered component and to the closing handler, which
			// refuses the first and allows the second; the close goes to the closed handler.
			Call("setClosingHandler", desc, ClosingHandler());
			Call("setClosedHandler", desc, ClosedHandler());
			Call("registerEvent", desc, W("closeAsked"), W("FormCloseRequestEvent"), W(""), W(""), (byte)1);
			Call("showForm", desc);
			Pump();
			Events.Clear();
			form.Close();
			Console.WriteLine("{0}\nstill shown: {1}", string.Join("\n", Events), form.Visible);
			Events.Clear();
			CloseAnswer = 1;
			form.Close();
			Console.WriteLine("{0}\nclosed: {1}", string.Join("\n", Events), form.IsDisposed);

			int pen = (int)Call("addPen", new Pen(Color.Red, 2)), brush;
			Call("PD_addNewBrushToBrushDepository", 2, (IntPtr)(&brush));
			Console.WriteLine("pen {0}: {1}; brush {2}: {3}", pen, ((Pen)Call("getPen", pen)).Color, brush, Call("getBrush", brush));
			int image = wform.addImageToImageDepository(new Bitmap(8, 8));
			Console.WriteLine("image {0}, the same content again: {1}; images: {2}", image, wform.addImageToImageDepository(new Bitmap(8, 8)), wform.getNumImagesInImageDepository());
			Call("destroyForm", desc);
		}
	}
}
