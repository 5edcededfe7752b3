// The engine's stand-in (see Engine.cs): the calls that open the UI layer's (001) command-stack
// editor and that it makes back. The stand-in holds no program, so the editor gets no system,
// program, local system or device context, and its stack has no commands.
using System;
using System.Reflection;

namespace pdblend
{
	public static unsafe partial class Engine
	{
		// Run and debug: the command stack is edited through 001's VP_CmdStackEditor, as the engine does.
		public static void VP_editCmdStack()
		{
			Type type = PartType("001_part", "VP_CmdStackEditor");
			if (type == null) return;
			ConstructorInfo constructor = type.GetConstructors()[0];
			object editor = constructor.Invoke(new object[constructor.GetParameters().Length]);
			type.GetMethod("edit").Invoke(editor, null);
		}

		// 001's VP_drawProgram(system, program, local system, DC, flag): with no program it draws nothing.
		public static void VP_drawProgram(IntPtr sys, IntPtr prog, IntPtr localSys, IntPtr hdc, byte flag) { }
	}
}
