// The engine's stand-in for the window runtime's natives (013_part.dll): the engine's wide strings, its
// lists (property lists, widget lists) and its store of window descriptions. Plain: a list keeps the
// item pointers it is handed and hands them back; it copies no items and draws nothing.
// Layouts: a wide string (PD_StringW, 12 bytes) holds its characters' pointer at offset 4; a list
// (40 bytes) holds its count at offset 4 and the pointer to its array of item pointers at offset 8.
using System;
using System.Runtime.InteropServices;

namespace pdblend
{
	public static unsafe class _013_part
	{
		// The engine's store of window descriptions (PD_addWinFormDesc), a list like the others.
		static readonly void* descs = NewList();

		public static void* NewList()
		{
			void* list = (void*)Marshal.AllocHGlobal(40);
			apk(list, 0, 0);
			return list;
		}

		public static void* get_nf() => descs;

		// Appends an item pointer to a list.
		public static void listAdd(void* list, void* item)
		{
			int n = *(int*)((byte*)list + 4);
			IntPtr items = Marshal.ReAllocHGlobal(*(IntPtr*)((byte*)list + 8) == IntPtr.Zero ? Marshal.AllocHGlobal(IntPtr.Size) : *(IntPtr*)((byte*)list + 8), (IntPtr)((n + 1) * IntPtr.Size));
			((void**)items)[n] = item;
			*(IntPtr*)((byte*)list + 8) = items;
			*(int*)((byte*)list + 4) = n + 1;
		}

		// List construction (a list of properties and one of widgets): empty.
		public static void* apk(void* list, uint size, int grow)
		{
			*(int*)((byte*)list + 4) = 0;
			*(IntPtr*)((byte*)list + 8) = IntPtr.Zero;
			return list;
		}
		public static void* arq(void* list, uint size, int grow) => apk(list, size, grow);

		// List assignment: the target holds the source's item pointers.
		public static void* apn(void* list, void* other)
		{
			if (list == other) return list;
			apk(list, 0, 0);
			for (int i = 0; i < *(int*)((byte*)other + 4); i++)
				listAdd(list, (*(void***)((byte*)other + 8))[i]);
			return list;
		}
		public static void* aru(void* list, void* other) => apn(list, other);

		// The entry at an index of a list of properties and of one of widgets.
		public static void* apl(void* list, uint index) => (*(void***)((byte*)list + 8))[index];
		public static void* arr(void* list, uint index) => apl(list, index);

		// Wide strings: constructed from characters, and their characters.
		public static void* bqf(void* s, char* chars)
		{
			*(IntPtr*)((byte*)s + 4) = chars == null ? IntPtr.Zero : Marshal.StringToHGlobalUni(new string(chars));
			return s;
		}
		public static char* bqo(void* s) => *(char**)((byte*)s + 4);
	}

	public static unsafe partial class Engine
	{
		public static int PD_addWinFormDesc(void* desc)
		{
			_013_part.listAdd(_013_part.get_nf(), desc);
			return 1;
		}

		// The description whose main-window flag (offset 120, set by 013's setMainWindow) is on.
		public static void* PD_getMainWinFormDesc()
		{
			void* store = _013_part.get_nf();
			for (int i = 0; i < *(int*)((byte*)store + 4); i++)
			{
				byte* desc = (*(byte***)((byte*)store + 8))[i];
				if (desc[120] != 0) return desc;
			}
			return null;
		}
	}
}
