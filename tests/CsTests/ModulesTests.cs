/*
 * Loads module assemblies from the test directory and calls their static functions by name through
 * reflection, passing pointers as IntPtr, while Block gives zeroed unmanaged memory for them. The
 * tests read the palette a MainForm fills at start, call the fillers and message handlers of 011
 * and of the namespaced module, and read wave files written here through 010.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using NUnit.Framework;
using VisualProgrammer;

// The public modules (005, 008, 010, 011) as the program's start loads them through the engine's stand-in,
// and their components' own code.
[TestFixture]
public unsafe class ModulesTests
{
	static Type Module(string assembly, string type = "Module") =>
		Assembly.LoadFrom(Path.Combine(TestContext.CurrentContext.TestDirectory, assembly + ".dll")).GetType(type);

	// Calls a module's function; an IntPtr stands for a pointer argument (Mono's reflection takes it) or result.
	static object Call(Type module, string name, params object[] args)
	{
		// Takes the first static method with this name and this many arguments, so overloads with
		// the same count are not told apart; First throws if none matches.
		MethodInfo method = module.GetMethods(BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic)
			.First(m => m.Name == name && m.GetParameters().Length == args.Length);
		object result = method.Invoke(null, args);
		// Reflection boxes a pointer result as System.Reflection.Pointer; unboxing it lets callers
		// cast to IntPtr, and other results such as int, bool or uint pass through unchanged.
		return result is Pointer ? (IntPtr)Pointer.Unbox(result) : result;
	}

	static IntPtr Block(int size)
	{
		IntPtr p = Marshal.AllocHGlobal(size);
		// AllocHGlobal does not clear the memory, so each byte is zeroed: Block(80) gives 80 zero
		// bytes.
		for (int i = 0; i < size; i++) Marshal.WriteByte(p, i, 0);
		return p;
	}

	[Test]
	public void StartEntersEveryModulesComponentsInThePaletteAndCloseTakesThemOut()
	{
		var form = new MainForm();
		form.Show();
		Application.DoEvents();
		var palette = form.Palette.Nodes.Cast<TreeNode>().ToDictionary(n => n.Text, n => n.Nodes.Cast<TreeNode>().Select(c => c.Text).ToArray());
		form.Close();
		CollectionAssert.AreEqual(new[] { "005_part", "PD428NsModulecppcs", "011_part" }, palette.Keys);
		CollectionAssert.AreEqual(new[] { "PD_CompFenvoNo" }, palette["005_part"]);
		CollectionAssert.AreEqual(new[] { "PD_CompEmailClient" }, palette["PD428NsModulecppcs"]);
		CollectionAssert.AreEqual(new[] { "PD_CompAppInterface", "PD_CompDbAccess", "PD_CompOdbc", "PD_CompOleDB", "PD_CompPrint",
			"PD_CompFormula", "PD_CompFunc" }, palette["011_part"]);
		Assert.AreEqual(0, form.App.getNumDictCat());
	}

	[Test]
	public void ComponentsFillTheirInterfaceAndAnswerStartAndEndOfProgramOnly()
	{
		Type module = Module("011_part");
		foreach (var (owner, filler) in new[] { (module, "bmc"), (Module("PD428NsModulecppcs", "PD428Ns.Module_cpp_cs.Module"), "auo") })
		{
			// Set to -1 first so that each word the filler writes, even a 0, shows in the check
			// below.
			int[] words = { -1, -1, -1 };
			fixed (int* iStruct = words) Assert.AreEqual(1, Call(owner, filler, (IntPtr)iStruct));
			// The modules' interface words are not in the files: the stand-in gives 0.
			CollectionAssert.AreEqual(new[] { 0, 0, 0 }, words);
		}
		// The get___imp_ functions return the address of a pointer; ReadIntPtr takes the pointer
		// held there, which goes to crf as the name.
		IntPtr init = Marshal.ReadIntPtr((IntPtr)Call(module, "get___imp_PD_PUBMSG_INIT_PROGRAM"));
		IntPtr end = Marshal.ReadIntPtr((IntPtr)Call(module, "get___imp_PD_PUBMSG_END_PROGRAM"));
		IntPtr other = Marshal.StringToHGlobalAnsi("PD_PUBMSG_RUN");
		IntPtr comp = Block(1024), mesg = Block(64);
		foreach (string handler in new[] { "bmg", "bxl", "bzj" })
			foreach (var (name, answer) in new[] { (init, 1), (end, 1), (other, 0) })
			{
				// Each of the three handlers meets each of the three names, nine calls in all,
				// with crf before and cue after on one mesg block; the handler's name labels a
				// failing assertion.
				Call(module, "crf", mesg, name);
				Assert.AreEqual(answer, Call(module, handler, comp, mesg), handler);
				Call(module, "cue", mesg);
			}
	}

	static bool ReadWave(string path, IntPtr wave) => (bool)Call(Module("010_part"), "gzr", wave, Marshal.StringToHGlobalAnsi(path));

	// A refused file is still open until the wave is closed.
	static bool ReadAndClose(string path)
	{
		IntPtr wave = Block(80);
		bool read = ReadWave(path, wave);
		Call(Module("010_part"), "gzw", wave);
		return read;
	}

	[Test]
	public void WaveReaderReadsAWaveFilesFormatAndLength()
	{
		string path = Path.Combine(Path.GetTempPath(), "modules-test.wav");
		using (var w = new BinaryWriter(File.Create(path)))
		{
			// RIFF size 148 counts what follows it: 4 for WAVE, 24 for fmt with its header, 12 for
			// JUNK with its pad byte, 108 for data with its header.
			w.Write("RIFF".ToCharArray()); w.Write(4 + 24 + 12 + 108); w.Write("WAVE".ToCharArray());
			// PCM tag 1, two channels, 8000 Hz, 32000 bytes a second (8000 × 2 channels × 2
			// bytes), block size 4, 16 bits.
			w.Write("fmt ".ToCharArray()); w.Write(16); w.Write((short)1); w.Write((short)2); w.Write(8000); w.Write(32000); w.Write((short)4); w.Write((short)16);
			// A chunk of odd size before the data is skipped with its pad byte.
			w.Write("JUNK".ToCharArray()); w.Write(3); w.Write(new byte[4]);
			w.Write("data".ToCharArray()); w.Write(100); w.Write(new byte[100]);
		}
		IntPtr wave = Block(80);
		Type module = Module("010_part");
		Assert.IsTrue(ReadWave(path, wave));
		IntPtr format = (IntPtr)Call(module, "gzk", wave);
		// Offsets 0, 2, 4 and 14 of the returned block hold tag, channels, rate and bits, in the
		// order the fmt chunk was written.
		Assert.AreEqual(new short[] { 1, 2 }, new[] { Marshal.ReadInt16(format), Marshal.ReadInt16(format, 2) });
		Assert.AreEqual(8000, Marshal.ReadInt32(format, 4));
		Assert.AreEqual(16, Marshal.ReadInt16(format, 14));
		Assert.AreEqual(100u, Call(module, "gzl", wave));
		Assert.IsTrue((bool)Call(module, "gzw", wave));
	}

	[Test]
	public void WaveReaderRefusesAFileThatIsNotRiffWaveOrIsMissing()
	{
		string path = Path.Combine(Path.GetTempPath(), "modules-test.txt");
		File.WriteAllText(path, "not a wave file, only text");
		Assert.IsFalse(ReadAndClose(path));
		File.WriteAllBytes(path, System.Text.Encoding.ASCII.GetBytes("RIFF\u0004\0\0\0AVI "));
		Assert.IsFalse(ReadAndClose(path));
		Assert.IsFalse(ReadAndClose(path + ".missing"));
	}
}
