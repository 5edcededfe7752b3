// The engine's stand-in: the native engine (pdblend) is not in the repo and Mono runs no mixed-mode
// code, so the binder (stubs/binder) points the folders' natives at the static methods here. It is
// plain: it holds what it is handed and gives it back, keeps the handles, writes console text into
// the console TextBox, hands handles on to the UI layer (001, 002) and loads the public modules
// (Modules.cs) as the engine does, and holds no program content: no components or breakpoints, so
// queries about them find nothing and it draws nothing.
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace pdblend
{
	/// <summary>The engine's exported VP_*/PD_* API, shared by every folder that calls it.</summary>
	public static unsafe partial class Engine
	{
		static int userError;
		static string startupPath, programPath, startDir, commandLineArgs;
		static bool modified, running, atBreakpoint, showCommentOnLoad, dragRefresh, selectedLinksOnly, smartLink, help, zoom, pan;
		static uint nestingLevel;
		static IntPtr mainForm, textBox, statusBar, callbackObject, compViewer, bpListViewer;
		static readonly HashSet<int> keysDown = new HashSet<int>();
		static readonly List<IntPtr> scpImages = new List<IntPtr>();
		static IntPtr startDirOut, argsOut, aboutOut;

		static string Str(IntPtr p) => Marshal.PtrToStringUni(p);

		// A returned string stays valid until the same call returns the next one.
		static IntPtr Out(ref IntPtr slot, string s)
		{
			Marshal.FreeHGlobal(slot);
			return slot = Marshal.StringToHGlobalUni(s);
		}

		// The type of this name in a part's assembly, where that assembly is in this folder.
		static Type PartType(string assembly, string type)
		{
			string file = Path.Combine(Path.GetDirectoryName(typeof(Engine).Assembly.Location), assembly + ".dll");
			return File.Exists(file) ? Assembly.LoadFrom(file).GetType(type) : null;
		}

		// Calls the UI layer's entry point of the same name, as the engine does, where its assembly is in this folder.
		static void CallUi(string assembly, string name, IntPtr p)
		{
			MethodInfo method = PartType(assembly, "Module")?.GetMethod(name, BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic);
			if (method != null) ((SetIP)Delegate.CreateDelegate(typeof(SetIP), method))(p.ToPointer());
		}
		delegate void SetIP(void* p);

		public static void PD_setUserError(int e) => userError = e;

		// Start and close
		public static void VP_setApplicationStartupPath(IntPtr path) => startupPath = Str(path);
		public static void VP_initializeAppLayer(IntPtr form) { mainForm = form; CallUi("002_part", "VP_setMainFormIP", form); LoadModules(); }
		public static void VP_setTextBoxIP(IntPtr p) { textBox = p; CallUi("002_part", "VP_setTextBoxIP", p); }
		public static void VP_setStatusBarIP(IntPtr p) { statusBar = p; CallUi("002_part", "VP_setStatusBarIP", p); }
		public static void VP_setAppCallbackObjectIP(IntPtr p) { callbackObject = p; CallUi("001_part", "VP_uiLayerAppCallbackObjSetIP", p); }
		public static void VP_setCompViewerIP(IntPtr p) => compViewer = p;
		public static void VP_setBPListViewerIP(IntPtr p) => bpListViewer = p;
		public static void VP_closeAppLayer()
		{
			CloseModules();
			VP_newProgram();
			mainForm = textBox = statusBar = callbackObject = compViewer = bpListViewer = IntPtr.Zero;
		}
		public static void VP_initializeHelp() => help = true;
		public static void VP_terminateHelp() => help = false;
		// There is no help file here to show.
		public static void VP_showHelp(IntPtr topic) { }
		public static void VP_showHelpIndex(IntPtr topic) { }

		// Program files; with no program content there is nothing to write into a file.
		public static void VP_newProgram()
		{
			programPath = startDir = commandLineArgs = null;
			modified = running = atBreakpoint = showCommentOnLoad = false;
		}
		public static void VP_createNewProgram() => VP_newProgram();
		public static void VP_openProgram(IntPtr path) => Open(Str(path));
		public static void VP_openProgram()
		{
			using (var dialog = new OpenFileDialog())
				if (dialog.ShowDialog() == DialogResult.OK) Open(dialog.FileName);
		}
		static void Open(string path)
		{
			VP_newProgram();
			programPath = path;
		}
		public static int VP_saveProgram()
		{
			if (programPath == null) return VP_saveAsProgram();
			modified = false;
			return 1;
		}
		public static int VP_saveAsProgram()
		{
			using (var dialog = new SaveFileDialog())
			{
				if (dialog.ShowDialog() != DialogResult.OK) return 0;
				programPath = dialog.FileName;
			}
			return VP_saveProgram();
		}
		public static int VP_closeProgram(byte queryForSave)
		{
			if (queryForSave != 0 && modified)
			{
				DialogResult answer = MessageBox.Show("Save the changes to the program?", "", MessageBoxButtons.YesNoCancel);
				if (answer == DialogResult.Cancel || answer == DialogResult.Yes && VP_saveProgram() == 0) return 0;
			}
			VP_newProgram();
			return 1;
		}
		public static byte VP_programIsModified() => (byte)(modified ? 1 : 0);
		public static int VP_buildEXE() => 0;
		public static void VP_editProgramComment() { }
		public static byte VP_doShowProgCommentOnLoad() => (byte)(showCommentOnLoad ? 1 : 0);
		public static byte VP_toggleShowProgCommentOnLoad()
		{
			showCommentOnLoad = !showCommentOnLoad;
			modified = true;
			return VP_doShowProgCommentOnLoad();
		}

		// Run and debug: a step halts; continue goes on from a halt.
		public static byte VP_programIsRunning() => (byte)(running ? 1 : 0);
		public static byte VP_programIsAtBreakpoint(IntPtr comp)
		{
			if (comp != IntPtr.Zero) *(void**)comp = null;
			return (byte)(atBreakpoint ? 1 : 0);
		}
		static byte Start(bool step)
		{
			if (running) return 0;
			running = true;
			atBreakpoint = step;
			return 1;
		}
		public static byte VP_runProgram() => Start(false);
		public static byte VP_stepRunProgram() => Start(true);
		public static byte VP_continueProgram()
		{
			if (!atBreakpoint) return 0;
			atBreakpoint = false;
			return 1;
		}
		public static byte VP_continueStepRunProgram() => (byte)(atBreakpoint ? 1 : 0);
		public static byte VP_terminateProgram()
		{
			if (!running) return 0;
			VP_hardTerminateProgram();
			return 1;
		}
		public static void VP_hardTerminateProgram() => running = atBreakpoint = false;
		public static int VP_editBreakpoint() => 0;
		public static int VP_disableAllBreakpoints() => 0;
		public static int VP_deleteAllBreakpoints() => 0;
		public static int VP_getCurrentCompPreWait() => 0;
		public static int VP_getCurrentCompPostWait() => 0;
		public static void VP_editCurCompArgs() { }
		public static void VP_compViewerUpdate() { }

		// Canvas and selection: keys are down between UI_KEY_DOWN (0) and UI_KEY_UP (1).
		public static int VP_drawProgram() => 0;
		public static void VP_handleCallback(IntPtr hwnd, int uiEvent, int key, byte shift, byte ctrl, byte alt, int x, int y)
		{
			if (uiEvent == 0) keysDown.Add(key);
			else if (uiEvent == 1) keysDown.Remove(key);
		}
		public static byte VP_keyIsDown(int key) => (byte)(keysDown.Contains(key) ? 1 : 0);
		public static byte VP_toggleDragRefresh() => (byte)((dragRefresh = !dragRefresh) ? 1 : 0);
		public static byte VP_toggleDrawSelectedLinksOnly() => (byte)((selectedLinksOnly = !selectedLinksOnly) ? 1 : 0);
		public static byte VP_toggleSmartLink() => (byte)((smartLink = !smartLink) ? 1 : 0);
		public static void VP_activateZoom(byte on) => zoom = on != 0;
		public static void VP_activatePan(byte on) => pan = on != 0;
		public static void VP_recomputeLinks() { }
		public static void VP_nestComponents() { }
		public static void VP_unNestComponents() { }
		public static int VP_getMaxNestingLevel() => 0;
		public static void VP_setNestingLevel(uint level) => nestingLevel = level;
		public static void VP_incrementNestLevel() => nestingLevel++;
		public static void VP_decrementNestLevel() => nestingLevel--;
		public static byte VP_startCompSelectedAlone() => 0;
		public static uint VP_numSelectedComps(byte excludeStartComp) => 0;
		public static void VP_selectComponent(byte frame) { }
		public static void VP_selectComponent(IntPtr name, byte frame) { }
		public static void VP_frameAllComponents() { }
		public static void VP_frameSelectedComponents() { }
		public static void VP_printProgram(IntPtr hdc, byte print, byte whiteBackground, int left, int top, int right, int bottom) { }

		// Component palette: the dictionary holds what the modules entered (names only), so the rest finds nothing.
		public static int VP_getNumDictCat() => categories.Count;
		public static IntPtr VP_getDictCatName(uint cat) => cat < categories.Count ? Out(ref catNameOut, categories[(int)cat]) : IntPtr.Zero;
		public static int VP_getDictionaryCatIndex(IntPtr name) => categories.IndexOf(Str(name));
		public static int VP_getNumDictCatComps(uint cat) => cat < categories.Count ? categoryComps[(int)cat].Count : 0;
		public static IntPtr VP_getDictCatCompDesc(uint cat, uint comp) => HasComp(cat, comp) ? Out(ref compDescOut, categoryComps[(int)cat][(int)comp]) : IntPtr.Zero;
		public static int VP_getNumDictCompServices(uint cat, uint comp) => 0;
		public static IntPtr VP_getDictCompServiceName(uint cat, uint comp, uint service) => IntPtr.Zero;
		public static IntPtr VP_getDictCompServiceDesc(uint cat, uint comp, uint service) => IntPtr.Zero;
		public static IntPtr VP_getDictCompHelpText(uint cat, uint comp) => IntPtr.Zero;
		public static IntPtr VP_getDictCompSCPGuid(uint cat, uint comp) => IntPtr.Zero;
		public static int VP_addComponent(uint cat, uint comp, int x, int y) => 0;
		public static int VP_loadSCP(byte flag, IntPtr path) => 0;
		public static int VP_addSCPImageToDepository(IntPtr image)
		{
			scpImages.Add(image);
			return scpImages.Count - 1;
		}
		public static int VP_runSCPIP() => 0;

		// Console and about: the console is the TextBox behind the GCHandle from VP_setTextBoxIP.
		static TextBox Console() => textBox == IntPtr.Zero ? null : GCHandle.FromIntPtr(textBox).Target as TextBox;
		public static void VP_writeToConsole(IntPtr str)
		{
			TextBox console = Console();
			if (console != null) console.Text = Str(str);
		}
		public static void VP_appendToConsole(IntPtr str) => Console()?.AppendText(Str(str));
		public static IntPtr VP_getAboutMessage() => Out(ref aboutOut, typeof(Engine).Assembly.GetName().ToString());

		// Program settings
		public static IntPtr VP_getStartDir() => startDir == null ? IntPtr.Zero : Out(ref startDirOut, startDir);
		public static void VP_setStartDir(IntPtr path) { startDir = Str(path); modified = true; }
		public static IntPtr VP_getCommandLineArgs() => commandLineArgs == null ? IntPtr.Zero : Out(ref argsOut, commandLineArgs);
		public static void VP_setCommandLineArgs(IntPtr args) { commandLineArgs = Str(args); modified = true; }

		// Search and replace in data ports: with no components nothing is found or replaced.
		public static void VP_searchDataPortText(IntPtr dialog, IntPtr search, byte inDataPorts, byte caseSensitive) { }
		public static byte VP_replaceDataPortText(IntPtr comp, int port, IntPtr replace, IntPtr search, byte caseSensitive) => 0;
		public static byte VP_replaceDataPortAllText(IntPtr replace, IntPtr search, byte caseSensitive) => 0;
		public static void VP_openDataPortEditor(IntPtr comp, int port, byte inDataPorts) { }
	}
}
