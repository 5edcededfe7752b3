/*
 * Declares the native entry points of Module and builds small helpers for the context-menu entry
 * structure on top of them. The extern methods carry MethodImplOptions.Unmanaged, so each call
 * goes straight into native code, and PreserveSig passes return values back unchanged. The
 * CtxMenuEntryDesc helpers treat a VP_CTX_MENU_ENTRY_DESC pointer as a PD_StringW pointer and
 * forward to the matching StringW calls, handling only enabled2 themselves. The construct call
 * prepares the string that the assign, compare and destruct calls then work on, so it has to run
 * first on the same memory.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal partial class Module {
	/// <summary>
	/// SuppressUnmanagedCodeSecurity skips the runtime's permission stack walk on each native call.
	/// Every extern declaration below uses the same attributes and has no managed body.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public extern unsafe static void delete(void* ptr);

	/// <summary>
	/// Most SpecialName constructors here take the memory to initialise as thisx and return a
	/// pointer of the same type, like a constructor. WFormCmdWidgetDescConstruct is the exception:
	/// it takes only a source pointer.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	[SpecialName]
	public extern unsafe static PD_Memory* MemoryConstruct(PD_Memory* thisx, uint size);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	[SpecialName]
	public extern unsafe static PD_String* StringConstruct(PD_String* thisx, sbyte* value);

	/// <summary>
	/// This overload and the PD_StringW* version further down both take a pointer, so a bare null
	/// would be ambiguous. A null literal therefore has to be cast to pick this overload, as
	/// CtxMenuEntryDescConstruct does with (char*)null.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	[SpecialName]
	public extern unsafe static PD_StringW* StringWConstruct(PD_StringW* thisx, char* value);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static void StringWDestruct(PD_StringW* thisx);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static void ReleaseObject(void* ptr);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static PD_StringW* StringWAssign(PD_StringW* thisx, PD_StringW* s);

	/// <summary>
	/// Most managed helpers in this class call PD_setUserError(0) first to clear the user error
	/// before doing their work.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern static void PD_setUserError(int error);

	/// <summary>
	/// This returns a byte rather than a bool, and callers treat any nonzero value as equal, as
	/// CtxMenuEntryDescEquals does. The other Equals imports below follow the same byte convention.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static byte StringWEquals(PD_StringW* thisx, PD_StringW* s);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	[SpecialName]
	public extern unsafe static PD_StringW* StringWConstruct(PD_StringW* thisx, PD_StringW* source);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static PD_Var* VarGetElement(PD_Var* thisx, int index, byte mustExist);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static void VarDestruct(PD_Var* thisx);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static PD_VarArr* VarArrAppendElements(PD_VarArr* thisx, uint count, int guarantee, byte noScalar);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static void WFormDestruct(PD_WForm* thisx);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static void WidgetDescDestruct(PD_WidgetDesc* s);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static int PD_reportStatus(int severity, sbyte* status, uint length);

	/// <summary>
	/// The two Ask overloads differ only in character width: one takes sbyte pointers for narrow
	/// text and the other char pointers for UTF-16 text. In both, the result is passed as a pointer
	/// to a pointer.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static int Ask(sbyte** result, sbyte* text0, sbyte* text1, sbyte* text2, byte inputText);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static int Ask(char** result, char* text0, char* text1, char* text2, byte inputText);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static void free(void* memory);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static PD_Var* VarAssign(PD_Var* thisx, PD_Var* v);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static PD_WinUIProperty* WinUIPropertyAssign(PD_WinUIProperty* thisx, PD_WinUIProperty* desc);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static PD_WidgetDesc* WidgetDescAssign(PD_WidgetDesc* thisx, PD_WidgetDesc* s);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	[SpecialName]
	public extern unsafe static PD_Var* VarConstruct(PD_Var* thisx, PD_Var* v);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static byte VarEquals(PD_Var* thisx, PD_Var* v);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static sbyte* PD_msg(uint msgblocks, uint msg_id);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static byte WinUIPropertyEquals(PD_WinUIProperty* thisx, PD_WinUIProperty* prop);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static byte WidgetDescEquals(PD_WidgetDesc* thisx, PD_WidgetDesc* s);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static void* Allocate(uint size);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static PD_WFormCmdWidgetDesc* WFormCmdWidgetDescAssign(PD_WFormCmdWidgetDesc* thisx, PD_WFormCmdWidgetDesc* s);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static void* @new(uint size);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe extern static void* memmove(void* to, void* from, uint num);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	[SpecialName]
	public extern unsafe static PD_WidgetDesc* WidgetDescConstruct(PD_WidgetDesc* thisx);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static char* StringWChars(PD_StringW* thisx);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	[SpecialName]
	public extern unsafe static PD_Persistable* PersistableConstruct(PD_Persistable* thisx, PD_Persistable* src);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static byte WFormCmdWidgetDescEquals(PD_WFormCmdWidgetDesc* thisx, PD_WFormCmdWidgetDesc* desc);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	[SpecialName]
	public extern unsafe static PD_WFormCmdWidgetDesc* WFormCmdWidgetDescConstruct(PD_WFormCmdWidgetDesc* src);

	/// <summary>
	/// Unlike memmove, MemoryCopy places its count between the two pointers, so check the argument
	/// order when calling it.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static int MemoryCopy(void* s1, uint n, void* s2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SuppressUnmanagedCodeSecurity]
	public extern unsafe static void ny(bb* thisx, uint count, int guarantee);

	/// <summary>
	/// Copies obj into i, first the leading string through StringWAssign and then enabled2, and
	/// returns i so calls can be chained. The early return when i equals obj avoids assigning a
	/// string onto itself. The casts to PD_StringW* reuse the entry's own address, so they hold
	/// only while the string stays the first member of VP_CTX_MENU_ENTRY_DESC.
	/// </summary>
	public static unsafe VP_CTX_MENU_ENTRY_DESC* CtxMenuEntryDescAssign(VP_CTX_MENU_ENTRY_DESC* i, VP_CTX_MENU_ENTRY_DESC* obj) {
		PD_setUserError(0);
		if (i == obj) {
			return i;
		}
		_ = StringWAssign((PD_StringW*)i, (PD_StringW*)obj);
		i->enabled2 = obj->enabled2;
		return i;
	}

	/// <summary>
	/// When both pointers are the same, this returns 1 without reading any fields. Otherwise it
	/// returns 1 only if StringWEquals reports the strings equal and enabled2 matches, and 0 in
	/// every other case. For example, the same text with enabled2 of 1 against 0 gives 0.
	/// </summary>
	public static unsafe byte CtxMenuEntryDescEquals(VP_CTX_MENU_ENTRY_DESC* i, VP_CTX_MENU_ENTRY_DESC* obj) {
		PD_setUserError(0);
		if (i == obj) {
			return 1;
		}
		return (StringWEquals((PD_StringW*)i, (PD_StringW*)obj) != 0 && i->enabled2 == obj->enabled2) ? ((byte)1) : ((byte)0);
	}

	/// <summary>
	/// Initialises the string at the start of the entry by passing a null character pointer to
	/// StringWConstruct, then returns i so it can be used like a constructor. Unlike the assign and
	/// compare helpers, it does not clear the user error.
	/// </summary>
	[SpecialName]
	public static unsafe VP_CTX_MENU_ENTRY_DESC* CtxMenuEntryDescConstruct(VP_CTX_MENU_ENTRY_DESC* i) {
		_ = StringWConstruct((PD_StringW*)i, (char*)null);
		return i;
	}

	/// <summary>
	/// Releases the string member through StringWDestruct. Call it once for each constructed entry,
	/// and only after any assign or compare calls on that memory are finished.
	/// </summary>
	public static unsafe void CtxMenuEntryDescDestruct(VP_CTX_MENU_ENTRY_DESC* i) {
		StringWDestruct((PD_StringW*)i);
	}

	/// <summary>
	/// The bc and bd overloads copy only screens_cnt from j into i and return i. Neither calls
	/// PD_setUserError.
	/// </summary>
	public static unsafe bc* AssignScreenCount(bc* i, bc* j) {
		i->screens_cnt = j->screens_cnt;
		return i;
	}

	public static unsafe bd* AssignScreenCount(bd* i, bd* j) {
		i->screens_cnt = j->screens_cnt;
		return i;
	}

	/// <summary>
	/// Passes a count and a guarantee of 0 to ny. Unlike most helpers in this class, it does not
	/// clear the user error first.
	/// </summary>
	public static unsafe void ClearAll(bb* i) {
		ny(i, 0, 0);
	}
}
