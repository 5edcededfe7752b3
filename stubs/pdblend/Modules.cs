// The engine's stand-in for its public modules (005, 008, 010, 011): it loads each module at
// initializeAppLayer and calls the module's own entry points by name as the engine does, keeps what a
// module enters in the component dictionary (which AppManager's dictionary queries read), and closes
// the modules at closeAppLayer. Beside it, the natives of each module that are not in the repo, in a
// class named after the module's assembly as the binder looks them up: the engine's functions that a
// module imports under other names, and the module's native data. The modules' descriptor data (their
// components' names, descriptions, services, help and interface words) is not in the files: a name is
// the component class's name as the files give it, and the interface words are 0.
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;

namespace pdblend
{
	public static unsafe partial class Engine
	{
		// Each public module: its assembly, its Module class, then the name getter and interface filler of
		// each component class that the engine finds in the module's class table.
		static readonly string[][] publicModules =
		{
			new[] { "005_part", "Module" },
			new[] { "PD428NsModulecppcs", "PD428Ns.Module_cpp_cs.Module", "aui", "auo" },
			new[] { "010_part", "Module" },
			new[] { "011_part", "Module", "bfe", "bfk", "blw", "bmc", "bxb", "bxh", "byz", "bzf", "cak", "caq", "cdm", "cds", "ckg", "ckl" },
		};
		static readonly List<Type> loadedModules = new List<Type>();
		// The names that the engine entered itself, for a module without an init of its own.
		static readonly List<string> engineEntries = new List<string>();
		// The interface that each component class filled, by its name.
		static readonly Dictionary<string, int[]> interfaces = new Dictionary<string, int[]>();
		// The component dictionary: a category for each module that entered components, with their names.
		static readonly List<string> categories = new List<string>();
		static readonly List<List<string>> categoryComps = new List<List<string>>();
		static string loadingModule;
		static IntPtr catNameOut, compDescOut;

		static MethodInfo ModuleMethod(Type module, string name) =>
			Array.Find(module.GetMethods(BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic), m => m.Name == name);

		// Calls a module's function; pointer arguments and results pass as IntPtr (Mono's reflection takes an
		// IntPtr for a pointer argument).
		static IntPtr CallModule(Type module, string name, params IntPtr[] args)
		{
			object result = ModuleMethod(module, name).Invoke(null, Array.ConvertAll(args, a => (object)a));
			return result is Pointer ? (IntPtr)Pointer.Unbox(result) : IntPtr.Zero;
		}

		static void LoadModules()
		{
			foreach (string[] entry in publicModules)
			{
				Type module = PartType(entry[0], entry[1]);
				if (module == null) continue;
				bool init = ModuleMethod(module, "PD_initPublicModule") != null;
				loadingModule = entry[0];
				if (init)
				{
					CallModule(module, "PD_getPMF");
					CallModule(module, "PD_initPublicModule");
				}
				for (int i = 2; i < entry.Length; i += 2)
				{
					string name = Marshal.PtrToStringAnsi(CallModule(module, entry[i]));
					int[] words = new int[3];
					fixed (int* iStruct = words) CallModule(module, entry[i + 1], (IntPtr)iStruct);
					interfaces[name] = words;
					// A module without an init of its own (011) has the engine enter its component classes.
					if (!init)
					{
						AddCompEntry(name);
						engineEntries.Add(name);
					}
				}
				loadedModules.Add(module);
			}
			loadingModule = null;
		}

		static void CloseModules()
		{
			foreach (Type module in loadedModules)
				if (ModuleMethod(module, "PD_closePublicModule") != null) CallModule(module, "PD_closePublicModule");
			foreach (string name in engineEntries) RemoveCompEntry(name);
			loadedModules.Clear();
			engineEntries.Clear();
			interfaces.Clear();
		}

		// A component enters the category of the module being loaded.
		internal static int AddCompEntry(string name)
		{
			string category = loadingModule ?? "";
			int cat = categories.IndexOf(category);
			if (cat < 0)
			{
				categories.Add(category);
				categoryComps.Add(new List<string>());
				cat = categories.Count - 1;
			}
			categoryComps[cat].Add(name);
			return 1;
		}

		// The entry holds no more than the files give: the name is kept, the PD_CompEntry's content is not in the files.
		public static int PD_addCompDictionaryEntry(IntPtr name, IntPtr entry) => AddCompEntry(Marshal.PtrToStringAnsi(name));

		public static int PD_removeCompDictionaryEntry(IntPtr name) => RemoveCompEntry(Marshal.PtrToStringAnsi(name));

		static int RemoveCompEntry(string s)
		{
			int cat = categoryComps.FindIndex(comps => comps.Contains(s));
			if (cat < 0) return 0;
			categoryComps[cat].Remove(s);
			if (categoryComps[cat].Count == 0)
			{
				categories.RemoveAt(cat);
				categoryComps.RemoveAt(cat);
			}
			return 1;
		}

		static bool HasComp(uint cat, uint comp) => cat < categories.Count && comp < categoryComps[(int)cat].Count;

		// The engine holds no SCPs, so there is no guid list.
		public static IntPtr PD_scpDllCallRetrieveGuidList() => IntPtr.Zero;

		public static byte PD_strsEqual(IntPtr a, IntPtr b, byte caseSensitive) =>
			(byte)(string.Equals(Marshal.PtrToStringAnsi(a), Marshal.PtrToStringAnsi(b),
				caseSensitive != 0 ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase) ? 1 : 0);
	}

	/// <summary>The natives of module 005 (005_part.dll) that its files don't hold.</summary>
	public static class _005_part
	{
		static IntPtr descriptor;

		// The component descriptor: the name at offset 4 (given as the component's class name in the files).
		public static IntPtr getCompDescriptor()
		{
			if (descriptor == IntPtr.Zero)
			{
				descriptor = Marshal.AllocHGlobal(4 + IntPtr.Size);
				Marshal.WriteInt32(descriptor, 0);
				Marshal.WriteIntPtr(descriptor, 4, Marshal.StringToHGlobalAnsi("PD_CompFenvoNo"));
			}
			return descriptor;
		}
	}

	/// <summary>The natives of module 008 (PD428NsModulecppcs.dll) that its files don't hold.</summary>
	public static class PD428NsModulecppcs
	{
		static readonly IntPtr name = Marshal.StringToHGlobalAnsi("PD_CompEmailClient");

		// The module enters its component under a wide name.
		public static int PD_addCompDictionaryEntry(IntPtr name, IntPtr entry) => Engine.AddCompEntry(Marshal.PtrToStringUni(name));

		// Module data: the component's name and its interface words.
		public static IntPtr get_wy() => name;
		public static int get_aas() => 0;
		public static int get_aaf() => 0;
		public static int get_aag() => 0;

		// The module's second init step (with the engine's SCP guid list, or without): its body is not in the
		// files; it does nothing and reports success.
		public static int ajm(IntPtr guidList) => 1;
		public static int ajn() => 1;
	}

	/// <summary>
	/// The natives of module 010 (010_part.dll): the Windows multimedia file I/O (mmio) that its wave reader
	/// calls, which is not on this machine; a small replacement over FileStream that reads RIFF chunks.
	/// A handle is an index into the open files; 0 is none.
	/// </summary>
	public static class _010_part
	{
		const int RIFF = 0x46464952, LIST = 0x5453494c;
		const uint MMIO_FINDCHUNK = 0x10, MMIO_FINDRIFF = 0x20, MMIOERR_CHUNKNOTFOUND = 265, MMSYSERR_INVALHANDLE = 5;
		static readonly List<FileStream> files = new List<FileStream> { null };

		static FileStream Stream(int h) => h > 0 && h < files.Count ? files[h] : null;

		public static int mmioOpenA(IntPtr name, IntPtr info, uint flags)
		{
			try { files.Add(System.IO.File.OpenRead(Marshal.PtrToStringAnsi(name))); }
			catch (Exception e) when (e is IOException || e is UnauthorizedAccessException) { return 0; }
			return files.Count - 1;
		}

		public static int mmioSeek(int h, int offset, int origin)
		{
			FileStream f = Stream(h);
			if (f == null) return -1;
			try { return (int)f.Seek(offset, (SeekOrigin)origin); }
			catch (IOException) { return -1; }
		}

		public static int mmioRead(int h, IntPtr buffer, int count)
		{
			FileStream f = Stream(h);
			if (f == null) return -1;
			byte[] data = new byte[count];
			int n = f.Read(data, 0, count);
			Marshal.Copy(data, 0, buffer, n);
			return n;
		}

		// Reads chunk headers from the current position, within the parent chunk if one is given: the next
		// chunk, or with MMIO_FINDCHUNK the one of ck's id, or with MMIO_FINDRIFF the RIFF of ck's form type.
		// Fills ck (id, size, form type, data offset, flags) and stops in its data, after the form type.
		public static uint mmioDescend(int h, IntPtr ck, IntPtr parent, uint flags)
		{
			FileStream f = Stream(h);
			if (f == null) return MMSYSERR_INVALHANDLE;
			long end = parent == IntPtr.Zero ? f.Length : (uint)Marshal.ReadInt32(parent, 12) + (long)(uint)Marshal.ReadInt32(parent, 4);
			var reader = new BinaryReader(f);
			while (f.Position + 8 <= end)
			{
				int id = reader.ReadInt32();
				uint size = reader.ReadUInt32();
				long data = f.Position;
				int type = (id == RIFF || id == LIST) && data + 4 <= end ? reader.ReadInt32() : 0;
				bool found = (flags & MMIO_FINDRIFF) != 0 ? id == RIFF && type == Marshal.ReadInt32(ck, 8)
					: (flags & MMIO_FINDCHUNK) == 0 || id == Marshal.ReadInt32(ck, 0);
				if (found)
				{
					Marshal.WriteInt32(ck, 0, id);
					Marshal.WriteInt32(ck, 4, (int)size);
					Marshal.WriteInt32(ck, 8, type);
					Marshal.WriteInt32(ck, 12, (int)data);
					Marshal.WriteInt32(ck, 16, 0);
					return 0;
				}
				f.Position = data + size + (size & 1);
			}
			return MMIOERR_CHUNKNOTFOUND;
		}

		public static uint mmioClose(int h, uint flags)
		{
			FileStream f = Stream(h);
			if (f == null) return MMSYSERR_INVALHANDLE;
			f.Dispose();
			files[h] = null;
			return 0;
		}
	}

	/// <summary>The natives of module 011 (011_part.dll) that its files don't hold.</summary>
	public static unsafe class _011_part
	{
		static readonly Dictionary<string, IntPtr> strings = new Dictionary<string, IntPtr>();
		static IntPtr Ansi(string s)
		{
			if (!strings.TryGetValue(s, out IntPtr p)) strings[s] = p = Marshal.StringToHGlobalAnsi(s);
			return p;
		}

		// The engine's exported message names: each import slot holds the address of the name.
		static readonly IntPtr initProgram = Slot("PD_PUBMSG_INIT_PROGRAM"), endProgram = Slot("PD_PUBMSG_END_PROGRAM");
		static IntPtr Slot(string name)
		{
			IntPtr slot = Marshal.AllocHGlobal(IntPtr.Size);
			Marshal.WriteIntPtr(slot, Ansi(name));
			return slot;
		}
		public static IntPtr get___imp_PD_PUBMSG_INIT_PROGRAM() => initProgram;
		public static IntPtr get___imp_PD_PUBMSG_END_PROGRAM() => endProgram;

		// The engine's PD_String: here it holds a copy of its text at offset 0.
		public static IntPtr crf(IntPtr s, IntPtr text)
		{
			*(IntPtr*)s = Marshal.StringToHGlobalAnsi(Marshal.PtrToStringAnsi(text));
			return s;
		}
		public static IntPtr csj(IntPtr s) => *(IntPtr*)s;
		public static void cue(IntPtr s)
		{
			Marshal.FreeHGlobal(*(IntPtr*)s);
			*(IntPtr*)s = IntPtr.Zero;
		}

		// The process component's own message handling: it handles none of the messages here.
		public static int csk(IntPtr comp, IntPtr mesg) => 0;

		// The database components' routine for the start and end of a program: its body is not in the files.
		public static void bkn(IntPtr comp) { }
		public static void bwn(IntPtr comp) { }
		public static void byl(IntPtr comp) { }

		// Module data: the component classes' names and interface words.
		public static IntPtr get_tp() => Ansi("PD_CompAppInterface");
		public static IntPtr get_afy() => Ansi("PD_CompDbAccess");
		public static IntPtr get_alc() => Ansi("PD_CompOdbc");
		public static IntPtr get_aod() => Ansi("PD_CompOleDB");
		public static IntPtr get_asw() => Ansi("PD_CompPrint");
		public static IntPtr get_axv() => Ansi("PD_CompFormula");
		public static IntPtr get_bbg() => Ansi("PD_CompFunc");
		public static int get_ya() => 0;
		public static int get_xr() => 0;
		public static int get_xs() => 0;
		public static int get_ajq() => 0;
		public static int get_aic() => 0;
		public static int get_aid() => 0;
		public static int get_amx() => 0;
		public static int get_amn() => 0;
		public static int get_amo() => 0;
		public static int get_apz() => 0;
		public static int get_app() => 0;
		public static int get_apq() => 0;
		public static int get_aty() => 0;
		public static int get_atv() => 0;
		public static int get_atw() => 0;
		public static int get_azr() => 0;
		public static int get_ayx() => 0;
		public static int get_ayy() => 0;
		public static int get_bdf() => 0;
		public static int get_bch() => 0;
		public static int get_bci() => 0;
	}
}
