// The binder: a build step, not part of the program. Mono runs no mixed-mode code, so every bodiless
// extern (and every DllImport of a native library that is not here) in the assemblies of a folder
// gets a body that calls the stand-in in pdblend.dll: the static method of the same name and
// argument count in class pdblend.<assembly name> (characters other than letters, digits and '_'
// become '_', a leading digit gets a '_' before it), else, for VP_* and PD_* names (the engine's
// exported API), in pdblend.Engine; with none, the body throws EntryPointNotFoundException.
// Usage: mono binder.exe DIR (rewrites DIR/*.dll and DIR/*.exe in place; bound methods have bodies,
// so a second run changes nothing).
using System;
using System.IO;
using System.Linq;
using Mono.Cecil;
using Mono.Cecil.Cil;

static class Binder
{
	static readonly string[] missingLibs = { "pdblend.dll", "obvafen.dll", "mingw/pd.NetLayer", "gdi32.dll" };

	static void Main(string[] args)
	{
		ModuleDefinition standIn = ModuleDefinition.ReadModule(Path.Combine(args[0], "pdblend.dll"));
		foreach (string file in Directory.GetFiles(args[0], "*.dll").Concat(Directory.GetFiles(args[0], "*.exe")))
		{
			if (Path.GetFileName(file) == "pdblend.dll") continue;
			bool pdb = File.Exists(Path.ChangeExtension(file, ".pdb"));
			ModuleDefinition module;
			try { module = ModuleDefinition.ReadModule(file, new ReaderParameters { ReadWrite = true, ReadSymbols = pdb }); }
			catch (BadImageFormatException) { continue; }
			using (module)
				Bind(module, standIn, file, pdb);
		}
	}

	static void Bind(ModuleDefinition module, ModuleDefinition standIn, string file, bool pdb)
	{
		int bound = 0, missing = 0;
		TypeDefinition own = standIn.GetType("pdblend." + ClassName(module.Assembly.Name.Name));
		TypeDefinition engine = standIn.GetType("pdblend.Engine");
		foreach (MethodDefinition m in module.GetTypes().SelectMany(t => t.Methods).ToList())
		{
			if (m.HasBody || m.IsAbstract || m.IsRuntime) continue;
			if (m.IsPInvokeImpl && !missingLibs.Contains(m.PInvokeInfo.Module.Name)) continue;
			int n = m.Parameters.Count + (m.HasThis ? 1 : 0);
			MethodDefinition target = Find(own, m, n) ?? (m.Name.StartsWith("VP_") || m.Name.StartsWith("PD_") ? Find(engine, m, n) : null);
			m.PInvokeInfo = null; // (sets IsPInvokeImpl)
			m.IsPInvokeImpl = false;
			m.ImplAttributes = MethodImplAttributes.IL | MethodImplAttributes.Managed;
			m.Body = new MethodBody(m);
			ILProcessor il = m.Body.GetILProcessor();
			if (target != null)
			{
				for (int i = 0; i < n; i++) il.Emit(OpCodes.Ldarg, i);
				il.Emit(OpCodes.Call, module.ImportReference(target));
				il.Emit(OpCodes.Ret);
				bound++;
			}
			else
			{
				il.Emit(OpCodes.Ldstr, m.Name);
				il.Emit(OpCodes.Newobj, module.ImportReference(typeof(EntryPointNotFoundException).GetConstructor(new[] { typeof(string) })));
				il.Emit(OpCodes.Throw);
				missing++;
			}
		}
		if (bound + missing == 0) return;
		module.Write(new WriterParameters { WriteSymbols = pdb });
		Console.WriteLine("binder: {0}: {1} bound, {2} without stand-in", Path.GetFileName(file), bound, missing);
	}

	static string ClassName(string assembly)
	{
		string s = new string(assembly.Select(c => char.IsLetterOrDigit(c) ? c : '_').ToArray());
		return char.IsDigit(s[0]) ? "_" + s : s;
	}

	// The stand-in's static method of the same name and argument count whose return is void exactly when m's is.
	static MethodDefinition Find(TypeDefinition type, MethodDefinition m, int n)
	{
		bool isVoid = m.ReturnType.MetadataType == MetadataType.Void;
		return type?.Methods.FirstOrDefault(s => s.IsStatic && s.Name == m.Name && s.Parameters.Count == n
			&& (s.ReturnType.MetadataType == MetadataType.Void) == isVoid);
	}
}
