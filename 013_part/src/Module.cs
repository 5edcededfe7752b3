/*
 * Bridges the native pdblend.dll and managed Windows Forms objects: the extern declarations expose
 * native entry points, and the managed helpers read and write native records at fixed byte
 * offsets, calling back into those entry points for strings, lists and properties. A form
 * description keeps a native form pointer at offset 8. ago builds a pd_wformx and a native form
 * for it, and afk disposes and frees both. The descriptor calls reach the form through the ac*,
 * ad* and ae* wrappers, which find the managed form through a GCHandle kept in a native form
 * entry. Brush, pen, icon, image-list and image managers sit behind one-word stores created at
 * type initialization, and each wrapper answers -1, null, 0 or false when the store or its
 * argument is missing. Many helpers first clear the user error with PD_setUserError(0), return a
 * callee status above 2 at once, and otherwise return 1 or the callee's own status.
 */
using System;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
using System.Windows.Forms;
unsafe internal partial class Module
{
	/// <summary>
	/// SuppressUnmanagedCodeSecurity skips the runtime's security stack walk on each call, and
	/// PreserveSig keeps the native return value as the managed result; the same attribute set
	/// recurs on the imports below.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void delete(void* p0);

	/// <summary>
	/// construct(PD_Memory*) calls this with 0u as its second argument and drops the returned
	/// pointer.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SpecialName]
	public static extern PD_Memory* bqd(PD_Memory* p0, uint p1);

	/// <summary>
	/// One of two bqe overloads; construct(PD_String*) casts null to sbyte* so that this one, and
	/// not the PD_String* overload further down, is chosen, since a bare null would match both
	/// pointer overloads.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SpecialName]
	public static extern PD_String* bqe(PD_String* p0, sbyte* p1);

	/// <summary>
	/// The char* overload of bqf: construct(PD_StringW*) passes null through it, and ago passes the
	/// pinned characters of the form name to it.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SpecialName]
	public static extern PD_StringW* bqf(PD_StringW* p0, char* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void bqg(PD_StringW* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void bqh(void* p0);

	/// <summary>
	/// The PD_StringW* overload of bqf; the helpers shown call the char* overload above instead.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SpecialName]
	public static extern PD_StringW* bqf(PD_StringW* p0, PD_StringW* p1);

	/// <summary>
	/// Many helpers below call this with 0 before anything else, including on their early-return
	/// paths, so it runs even when the helper then rejects its input.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void PD_setUserError(int p0);

	/// <summary>
	/// construct(PD_Var*) passes 1 and 1 as the last two arguments.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_Var* bqi(PD_Var* p0, int p1, byte p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void bqj(PD_Var* p0);

	/// <summary>
	/// construct(PD_VarArr*) passes 0u, 1 and 1.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_VarArr* bqk(PD_VarArr* p0, uint p1, int p2, byte p3);

	/// <summary>
	/// The assign helpers pass the wide string inside self first and the matching one inside the
	/// other record second, at the same offset in both; getName passes the caller's string first
	/// and the form's name second.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_StringW* bql(PD_StringW* p0, PD_StringW* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void bqm(PD_String* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SpecialName]
	public static extern PD_String* bqe(PD_String* p0, PD_String* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void bqn(PD_BaseReporter* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int PD_reportStatus(int p0, sbyte* p1, uint p2);

	/// <summary>
	/// CharSet.Ansi makes the runtime hand the native side a null-terminated ANSI copy of the
	/// managed string; the PD_StringW* goes over as a raw pointer.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi, CharSet = CharSet.Ansi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int PD_netStringToPyramidStrW(string p0, PD_StringW* p1);

	/// <summary>
	/// Overload of bql taking raw wide characters; a char* is a plain pointer, so it goes over
	/// unchanged.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi, CharSet = CharSet.Unicode)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public unsafe static extern PD_StringW* bql(PD_StringW* p0, char* p1);

	/// <summary>
	/// toNetWidgetDesc, zp and ago wrap the returned pointer with new string(char*), which copies
	/// up to the first null character and gives an empty string for a null pointer.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi, CharSet = CharSet.Unicode)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public unsafe static extern char* bqo(PD_StringW* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_OStream* bqp(PD_OStream* p0, char* p1);

	/// <summary>
	/// The char* argument is a plain pointer, so CharSet.Ansi does not convert it.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi, CharSet = CharSet.Ansi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public unsafe static extern int PD_winEventString2ID(char* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SpecialName]
	public static extern PD_WinEvtStruct* vj(PD_WinEvtStruct* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int PD_winTimerClose();

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi, CharSet = CharSet.Unicode)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public unsafe static extern int PD_strcmpW(char* p0, char* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi, CharSet = CharSet.Unicode)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_StringW* bqq(PD_StringW* p0, char* p1);

	/// <summary>
	/// isEqual(PD_WidgetDesc*) returns this byte as its own result, and isEqual(PD_WinFormDesc*)
	/// treats 0 as a mismatch.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte PD_winUIPropListsEqual(at* p0, at* p1);

	/// <summary>
	/// isEqual(PD_WidgetDesc*) counts a widget match only when this call returns 0 on the two wide
	/// strings at 48.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte bqr(PD_StringW* p0, PD_StringW* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int PD_winUIPropFind(at* p0, char* p1, uint* p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte bqs(PD_Version* p0, sbyte* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bqt(PD_Persistable* p0, uint* p1, PD_FileBinary* p2, uint* p3);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bqu(PD_Persistable* p0, int* p1, PD_FileBinary* p2, uint* p3);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public unsafe static extern int bqv(PD_PubObjVar* p0, sbyte* p1, void** p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte PD_strsEqual(sbyte* p0, sbyte* p1, byte p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bqw(PD_Persistable* p0, byte* p1, PD_FileBinary* p2, uint* p3);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_Var* bqx(PD_Var* p0, PD_Var* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_WinUIProperty* bqy(PD_WinUIProperty* p0, PD_WinUIProperty* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SpecialName]
	public static extern PD_Var* bqz(PD_Var* p0, PD_Var* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte bra(PD_Var* p0, PD_Var* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern sbyte* PD_msg(uint p0, uint p1);

	/// <summary>
	/// isEqual(PD_WFormCmdWidgetDesc*) requires a nonzero result here for each of its three string
	/// pairs, at 0, 12 and 24.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte brb(PD_StringW* p0, PD_StringW* p1);

	/// <summary>
	/// Compares the property at offset 84 of two widget command descriptions in isEqual.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte brc(PD_WinUIProperty* p0, PD_WinUIProperty* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_WinEvtStruct* brd(PD_WinEvtStruct* p0, PD_WinEvtStruct* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void* bre(uint p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte brf(PD_WinEvtStruct* p0, PD_WinEvtStruct* p1);

	/// <summary>
	/// The @ prefix lets the C# keyword new serve as the imported entry point's name.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void* @new(uint p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void* memmove(void* p0, void* p1, uint p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi, CharSet = CharSet.Unicode)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte PD_isEmptyStrW(char* p0, byte p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int brg(PD_Persistable* p0, uint p1, PD_FileBinary* p2, uint* p3);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int brh(PD_Persistable* p0, int p1, PD_FileBinary* p2, uint* p3);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int PD_xmlReadEndTag(PD_String* p0, PD_FileAscii* p1, sbyte* p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int PD_strcmp(sbyte* p0, sbyte* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int brk(PD_StringW* p0, PD_FileAscii* p1, sbyte* p2, sbyte* p3);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern sbyte* brl(PD_String* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int brm(PD_String* p0, PD_FileAscii* p1, sbyte* p2, sbyte* p3);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int PD_xmlReadTag(PD_String* p0, PD_FileAscii* p1, sbyte* p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int brn(PD_Persistable* p0, byte p1, PD_FileBinary* p2, uint* p3);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bro(PD_File* p0, int p1, int p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int brp(PD_File* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte brq(PD_PubObjVar* p0, PD_PubObjVar* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SpecialName]
	public static extern PD_Persistable* brr(PD_Persistable* p0, PD_Persistable* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SpecialName]
	public static extern PD_Persistable* brr(PD_Persistable* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void brs(PD_Persistable* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int brt(char* p0, char* p1, am* p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int PD_winTimerInit();

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public unsafe static extern char* bru(PD_StringW* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_StringW* bqq(PD_StringW* p0, PD_StringW* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_StringW* bqq(PD_StringW* p0, sbyte* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_StringW* bql(PD_StringW* p0, sbyte* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SpecialName]
	public static extern PD_PubObjVar* brv(PD_PubObjVar* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_PubObjVar* brw(PD_PubObjVar* p0, PD_PubObjVar* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void brx(PD_PubObjVar* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte brb(PD_StringW* p0, sbyte* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SpecialName]
	public static extern PD_Var* bqz(PD_Var* p0, sbyte* p1, byte p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi, CharSet = CharSet.Unicode)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public unsafe static extern int PD_fileDeleteW(char* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi, CharSet = CharSet.Unicode)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public unsafe static extern byte PD_filePathExistsW(char* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bry(PD_FileBinary* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int brz(PD_FileBinary* p0, void* p1, uint p2, uint p3);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bsa(PD_FileBinary* p0, int p1, uint* p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bsb(PD_File* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi, CharSet = CharSet.Unicode)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bsc(PD_FileBinary* p0, char* p1, int p2, byte p3, uint p4);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi, CharSet = CharSet.Unicode)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public unsafe static extern int PD_fileCreateTempFileNameW(char* p0, PD_StringW* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bsd(PD_FileBinary* p0, int p1, uint* p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bse(PD_FileBinary* p0, uint p1, uint* p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void bsf(PD_FileBinary* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	[SpecialName]
	public static extern PD_FileBinary* bsg(PD_FileBinary* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bsh(PD_FileBinary* p0, void* p1, uint p2, uint p3);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bsi(PD_FileBinary* p0, int* p1, uint* p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bsj(PD_FileBinary* p0, int* p1, uint* p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bsk(PD_FileBinary* p0, uint* p1, uint* p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bsl(PD_FileAscii* p0, int* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi, CharSet = CharSet.Unicode)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public unsafe static extern int PD_netDirDeleteTempFiles(char* p0);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bsm(PD_StringW* p0, PD_Version* p1, PD_FileBinary* p2, uint* p3);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bsn(PD_StringW* p0, PD_Version* p1, PD_FileBinary* p2, uint* p3);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int bso(void* p0, uint p1, void* p2);

	/// <summary>
	/// The construct helpers call ani and the list imports after it with 0u and 0, except
	/// construct(bq*), which gives atr 64u, and construct(fb*), which gives bcd its extra argument
	/// as 0u, 64u and 0.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern ag* ani(ag* p0, uint p1, int p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern am* aoj(am* p0, uint p1, int p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern at* apk(at* p0, uint p1, int p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern az* aqn(az* p0, uint p1, int p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern bf* arq(bf* p0, uint p1, int p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern bh* asu(bh* p0, uint p1, int p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern bq* atr(bq* p0, uint p1, int p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern bx* aua(bx* p0, uint p1, int p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern bz* avb(bz* p0, uint p1, int p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern co* awc(co* p0, uint p1, int p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern ev* bbh(ev* p0, uint p1, int p2);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern fb* bcd(fb* p0, uint p1, uint p2, int p3);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern go* bnp(go* p0, uint p1, int p2);

	/// <summary>
	/// In the assign helpers the first argument is the list inside self and the second the list
	/// inside the other record; getPropertyList and setPropertyList swap the two between the
	/// caller's list and the description's list at 40.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern at* apn(at* p0, at* p1);

	/// <summary>
	/// isEqual(PD_WFormCmdWidgetDesc*) treats a nonzero result on the lists at 44 as a match.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte apo(at* p0, at* p1);

	/// <summary>
	/// aqq and aqr are applied to the two az lists of a PD_WFormCmd, at offsets 8 and 48.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern az* aqq(az* p0, az* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte aqr(az* p0, az* p1);

	/// <summary>
	/// aru and arv serve the widget list at offset 80 of a form description; assign, isEqual,
	/// getWidgetList and setWidgetList go through them.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern bf* aru(bf* p0, bf* p1);

	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte arv(bf* p0, bf* p1);

	/// <summary>
	/// The entry at an index of a property list and of a widget list.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_WinUIProperty* apl(at* p0, uint p1);

	/// <summary>
	/// ago calls this for each index from 0 up to, but not including, the count word at offset 4 of
	/// the widget list.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_WidgetDesc* arr(bf* p0, uint p1);

	/// <summary>
	/// isValid(bq*) requires the word at offset 20 to equal this result.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern uint bbb(bq* p0);

	/// <summary>
	/// isEqual(ff*) compares the second words of two records through this call rather than with ==.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte bie(int p0, int p1);

	/// <summary>
	/// registerFormDesc hands the description to this call, then marks byte 121.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int PD_addWinFormDesc(PD_WinFormDesc* p0);

	/// <summary>
	/// setMainWindow asks for the current main description here and clears its flag when one comes
	/// back.
	/// </summary>
	[SuppressUnmanagedCodeSecurity]
	[DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern PD_WinFormDesc* PD_getMainWinFormDesc();

	// Data the native side holds: the window-description store and the interface words.
	public static extern void* nf { [SuppressUnmanagedCodeSecurity] [DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)] get; }
	/// <summary>
	/// getPubInterface copies rx, pi and pj, in that order, into the three words of a
	/// PD_PubInterface.
	/// </summary>
	public static extern int rx { [SuppressUnmanagedCodeSecurity] [DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)] get; }
	public static extern int pi { [SuppressUnmanagedCodeSecurity] [DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)] get; }
	public static extern int pj { [SuppressUnmanagedCodeSecurity] [DllImport("pdblend.dll", PreserveSig = true, CallingConvention = CallingConvention.Winapi)] get; }

	public static PD_PyramidClass* assign(PD_PyramidClass* self, PD_PyramidClass* other)
	{
		return self;
	}

	/// <summary>
	/// Hands the record to bqd with 0u; the returned pointer is dropped.
	/// </summary>
	public static void construct(PD_Memory* self)
	{
		bqd(self, 0u);
	}

	/// <summary>
	/// Copies the byte at 4 and the words at 8 and 12 from other; the first four bytes of self keep
	/// their values.
	/// </summary>
	public static PD_OStream* assign(PD_OStream* self, PD_OStream* other)
	{
		*(byte*)((nint)self + 4) = *(byte*)((nint)other + 4);
		*(int*)((nint)self + 8) = *(int*)((nint)other + 8);
		*(int*)((nint)self + 12) = *(int*)((nint)other + 12);
		return self;
	}

	public static PD_Persistable* assign(PD_Persistable* self, PD_Persistable* other)
	{
		return self;
	}

	public static void construct(PD_String* self)
	{
		// The cast picks the sbyte* overload of bqe; a bare null would be ambiguous between the
		// two pointer overloads.
		bqe(self, (sbyte*)null);
	}

	public static void construct(PD_StringW* self)
	{
		// Same overload choice as above, here for the char* overload of bqf.
		bqf(self, (char*)null);
	}

	public static PD_WinEvtHandler* assign(PD_WinEvtHandler* self, PD_WinEvtHandler* other)
	{
		return self;
	}

	public static PD_WinEvtCallback* assign(PD_WinEvtCallback* self, PD_WinEvtCallback* other)
	{
		return self;
	}

	public static PD_WinClosingHandler* assign(PD_WinClosingHandler* self, PD_WinClosingHandler* other)
	{
		return self;
	}

	public static PD_WinClosedHandler* assign(PD_WinClosedHandler* self, PD_WinClosedHandler* other)
	{
		return self;
	}

	public static PD_WinWidgetNameChangedHandler* assign(PD_WinWidgetNameChangedHandler* self, PD_WinWidgetNameChangedHandler* other)
	{
		return self;
	}

	/// <summary>
	/// Returns early on self-assignment; otherwise copies the two 32-bit words at 0 and 4, the same
	/// two words isEqual compares.
	/// </summary>
	public unsafe static PD_FileBinrecTblEntry* assign(PD_FileBinrecTblEntry* self, PD_FileBinrecTblEntry* entry)
	{
		PD_setUserError(0);
		if (self == entry)
		{
			return self;
		}
		*(int*)self = *(int*)entry;
		*(int*)((nint)self + 4) = *(int*)((nint)entry + 4);
		return self;
	}

	/// <summary>
	/// Same identity shortcut as assign, then both words must match; records whose first words
	/// agree but whose second words differ give 0.
	/// </summary>
	public unsafe static byte isEqual(PD_FileBinrecTblEntry* self, PD_FileBinrecTblEntry* entry)
	{
		PD_setUserError(0);
		if (self == entry)
		{
			return 1;
		}
		byte result;
		if (*(int*)self == *(int*)entry && *(int*)((nint)self + 4) == *(int*)((nint)entry + 4))
		{
			result = 1;
		}
		else
		{
			result = 0;
		}
		return result;
	}

	/// <summary>
	/// Passes 1 and 1 to bqi; the PD_VarArr construct passes the same pair after a leading 0u.
	/// </summary>
	public static void construct(PD_Var* self)
	{
		bqi(self, 1, 1);
	}

	/// <summary>
	/// Only the word at offset 4 is copied, and getCount(ab*) reads that same word, so afterwards
	/// both records report the same count while the rest of self is untouched. ac, ah, ai and the
	/// other one-word assign helpers below follow this pattern.
	/// </summary>
	public unsafe static ab* assign(ab* self, ab* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public unsafe static ac* assign(ac* self, ac* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public static void construct(ag* self)
	{
		ani(self, 0u, 0);
	}

	public static void construct(PD_VarArr* self)
	{
		bqk(self, 0u, 1, 1);
	}

	public unsafe static ah* assign(ah* self, ah* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public unsafe static ai* assign(ai* self, ai* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public static void construct(am* self)
	{
		aoj(self, 0u, 0);
	}

	/// <summary>
	/// Zeroes the three words that getPubInterface later fills from rx, pi and pj.
	/// </summary>
	[SpecialName]
	public unsafe static PD_PubInterface* construct(PD_PubInterface* self)
	{
		*(int*)self = 0;
		*(int*)((nint)self + 4) = 0;
		*(int*)((nint)self + 8) = 0;
		return self;
	}

	public unsafe static an* assign(an* self, an* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public unsafe static ao* assign(ao* self, ao* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public static void construct(at* self)
	{
		apk(self, 0u, 0);
	}

	public unsafe static au* assign(au* self, au* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public unsafe static av* assign(av* self, av* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public static void construct(az* self)
	{
		aqn(self, 0u, 0);
	}

	public static PD_WinFormCmdHandler* assign(PD_WinFormCmdHandler* self, PD_WinFormCmdHandler* other)
	{
		return self;
	}

	/// <summary>
	/// Copies the name at 4 through bql and the two words at 16 and 20. Those are the halves aaq
	/// joins into the form entry address, so both PD_WForm records then lead to the same form entry
	/// and the same managed form.
	/// </summary>
	public unsafe static PD_WForm* assign(PD_WForm* self, PD_WForm* other)
	{
		bql((PD_StringW*)((nint)self + 4), (PD_StringW*)((nint)other + 4));
		*(int*)((nint)self + 16) = *(int*)((nint)other + 16);
		*(int*)((nint)self + 20) = *(int*)((nint)other + 20);
		return self;
	}

	public unsafe static ba* assign(ba* self, ba* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public unsafe static bb* assign(bb* self, bb* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public static void construct(bf* self)
	{
		arq(self, 0u, 0);
	}

	public static PD_WinTimerHandler* assign(PD_WinTimerHandler* self, PD_WinTimerHandler* other)
	{
		return self;
	}

	public static PD_BaseReporter* assign(PD_BaseReporter* self, PD_BaseReporter* other)
	{
		return self;
	}

	public unsafe static PD_Reporter* assign(PD_Reporter* self, PD_Reporter* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public unsafe static bi* assign(bi* self, bi* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public unsafe static bj* assign(bj* self, bj* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public static void construct(bh* self)
	{
		asu(self, 0u, 0);
	}

	/// <summary>
	/// Wide strings at 0, 12 and 24 become the name, type and parent name, and the words at 36 and
	/// 40 become x and y. The property at 84 supplies its name and value from the wide strings at
	/// 84 and 96, 12 bytes apart as zp reads them.
	/// </summary>
	public unsafe static int toNetWidgetDesc(ref obvafen.PD_WinForm.WIDGET_DESC netWDesc, PD_WFormCmdWidgetDesc* wDesc)
	{
		PD_setUserError(0);
		netWDesc.widgetName = new string(bqo((PD_StringW*)wDesc));
		netWDesc.widgetType = new string(bqo((PD_StringW*)((nint)wDesc + 12)));
		netWDesc.parentWidgetName = new string(bqo((PD_StringW*)((nint)wDesc + 24)));
		netWDesc.x = *(int*)((nint)wDesc + 36);
		netWDesc.y = *(int*)((nint)wDesc + 40);
		netWDesc.prop.name = new string(bqo((PD_StringW*)((nint)wDesc + 84)));
		netWDesc.prop.value = new string(bqo((PD_StringW*)((nint)wDesc + 96)));
		// numProperties is zeroed before zp runs, so a status above 2 from zp leaves a count of 0
		// beside whatever list zp produced.
		netWDesc.numProperties = 0;
		// The property list starts at 44, so its count word, which zp reads at offset 4, is the
		// word at 48 that numProperties takes below. The array zp builds holds one entry more than
		// that count.
		int result = zp(ref netWDesc.propertyList, (at*)((nint)wDesc + 44));
		if (result > 2)
		{
			return result;
		}
		netWDesc.numProperties = *(int*)((nint)wDesc + 48);
		return 1;
	}

	/// <summary>
	/// Copies the fields in the layout toNetWidgetDesc reads. These are the three wide strings, the
	/// coordinates at 36 and 40, the list at 44 through apn, and the property at 84 through bqy.
	/// Self-assignment returns at once.
	/// </summary>
	public unsafe static PD_WFormCmdWidgetDesc* assign(PD_WFormCmdWidgetDesc* self, PD_WFormCmdWidgetDesc* desc)
	{
		PD_setUserError(0);
		if (self == desc)
		{
			return self;
		}
		bql((PD_StringW*)self, (PD_StringW*)desc);
		bql((PD_StringW*)((nint)self + 12), (PD_StringW*)((nint)desc + 12));
		bql((PD_StringW*)((nint)self + 24), (PD_StringW*)((nint)desc + 24));
		*(int*)((nint)self + 36) = *(int*)((nint)desc + 36);
		*(int*)((nint)self + 40) = *(int*)((nint)desc + 40);
		apn((at*)((nint)self + 44), (at*)((nint)desc + 44));
		bqy((PD_WinUIProperty*)((nint)self + 84), (PD_WinUIProperty*)((nint)desc + 84));
		return self;
	}

	public unsafe static byte isEqual(PD_WFormCmdWidgetDesc* self, PD_WFormCmdWidgetDesc* desc)
	{
		PD_setUserError(0);
		if (self == desc)
		{
			return 1;
		}
		byte result;
		// The && chain stops at the first mismatch, so each later native comparison runs only
		// while every earlier field matches: names first, then coordinates, the property list and
		// finally the property at 84.
		if (brb((PD_StringW*)self, (PD_StringW*)desc) != 0 && brb((PD_StringW*)((nint)self + 12), (PD_StringW*)((nint)desc + 12)) != 0 && brb((PD_StringW*)((nint)self + 24), (PD_StringW*)((nint)desc + 24)) != 0 && *(int*)((nint)self + 36) == *(int*)((nint)desc + 36) && *(int*)((nint)self + 40) == *(int*)((nint)desc + 40) && apo((at*)((nint)self + 44), (at*)((nint)desc + 44)) != 0 && brc((PD_WinUIProperty*)((nint)self + 84), (PD_WinUIProperty*)((nint)desc + 84)) != 0)
		{
			result = 1;
		}
		else
		{
			result = 0;
		}
		return result;
	}

	/// <summary>
	/// Copies the two leading words directly and each az list through aqq; self-assignment returns
	/// early.
	/// </summary>
	public unsafe static PD_WFormCmd* assign(PD_WFormCmd* self, PD_WFormCmd* cmd)
	{
		PD_setUserError(0);
		if (self == cmd)
		{
			return self;
		}
		*(int*)self = *(int*)cmd;
		*(int*)((nint)self + 4) = *(int*)((nint)cmd + 4);
		aqq((az*)((nint)self + 8), (az*)((nint)cmd + 8));
		aqq((az*)((nint)self + 48), (az*)((nint)cmd + 48));
		return self;
	}

	public unsafe static byte isEqual(PD_WFormCmd* self, PD_WFormCmd* cmd)
	{
		PD_setUserError(0);
		if (self == cmd)
		{
			return 1;
		}
		byte result;
		// Same order as assign: the leading words first, then the az lists at 8 and 48, with aqr
		// reached only when both words match.
		if (*(int*)self == *(int*)cmd && *(int*)((nint)self + 4) == *(int*)((nint)cmd + 4) && aqr((az*)((nint)self + 8), (az*)((nint)cmd + 8)) != 0 && aqr((az*)((nint)self + 48), (az*)((nint)cmd + 48)) != 0)
		{
			result = 1;
		}
		else
		{
			result = 0;
		}
		return result;
	}

	public static void construct(bq* self)
	{
		// Unlike the other list construct helpers, which pass 0u, this passes 64u to atr.
		atr(self, 64u, 0);
	}

	public unsafe static bs* assign(bs* self, bs* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public unsafe static bt* assign(bt* self, bt* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public static void construct(bx* self)
	{
		aua(self, 0u, 0);
	}

	public unsafe static ca* assign(ca* self, ca* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public unsafe static cb* assign(cb* self, cb* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public static void construct(bz* self)
	{
		avb(self, 0u, 0);
	}

	/// <summary>
	/// Stores the byte as given into the static my and does nothing else.
	/// </summary>
	public static void PD_setIgnoreWindowsEvents(byte ignore)
	{
		Module.my = ignore;
	}

	/// <summary>
	/// nv is null until PD_setWinHwnd stores a handle; this getter also clears the user error,
	/// while the setter does not.
	/// </summary>
	public unsafe static void* PD_getWinHwnd()
	{
		PD_setUserError(0);
		return Module.nv;
	}

	public unsafe static void PD_setWinHwnd(void* hwnd)
	{
		Module.nv = hwnd;
	}

	/// <summary>
	/// Same pair pattern as PD_getWinHwnd, for nw and PD_setMainFormIp.
	/// </summary>
	public unsafe static void* PD_getMainFormIp()
	{
		PD_setUserError(0);
		return Module.nw;
	}

	public unsafe static void PD_setMainFormIp(void* intPtr)
	{
		Module.nw = intPtr;
	}

	/// <summary>
	/// Reads the 32-bit word at offset 4 of the native data nf and casts it to uint, so -1 stored
	/// there would come back as 4294967295.
	/// </summary>
	public unsafe static uint PD_getNumWindowDescs()
	{
		PD_setUserError(0);
		return (uint)(*(int*)((nint)Module.nf + 4));
	}

	public unsafe static cp* assign(cp* self, cp* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public unsafe static cq* assign(cq* self, cq* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public static void construct(co* self)
	{
		awc(self, 0u, 0);
	}

	/// <summary>
	/// Joins the halves at 16 and 20 into the form entry address, reads the GCHandle value from its
	/// first word and asks that pd_wformx for its pointer. The early null return happens when both
	/// halves are zero, since aaq then gives a null pointer.
	/// </summary>
	public unsafe static void* getWinFormIntPtr(PD_WForm* self)
	{
		PD_setUserError(0);
		br* ptr = aaq(*(int*)((nint)self + 16), *(int*)((nint)self + 20));
		if (ptr == null)
		{
			return null;
		}
		// The entry must already name a form through assign; a handle still holding null makes the
		// method call below throw NullReferenceException.
		GCHandle handle = (GCHandle)new IntPtr(*(int*)ptr);
		return ((pd_wformx)handle.Target).getWinFormIntPtr();
	}

	/// <summary>
	/// Hands the caller's string and the form's name at 4 to bql and reports 1 whatever pointer bql
	/// returns.
	/// </summary>
	public unsafe static int getName(PD_WForm* self, PD_StringW* name)
	{
		PD_setUserError(0);
		bql(name, (PD_StringW*)((nint)self + 4));
		return 1;
	}

	/// <summary>
	/// Copies the widget type at 4, the word getWidgetType returns, plus the wide string at 48
	/// through bql and the property list at 8 through apn. The word at 0 is left alone.
	/// </summary>
	public unsafe static PD_WidgetDesc* assign(PD_WidgetDesc* self, PD_WidgetDesc* desc)
	{
		PD_setUserError(0);
		if (self == desc)
		{
			return self;
		}
		*(int*)((nint)self + 4) = *(int*)((nint)desc + 4);
		bql((PD_StringW*)((nint)self + 48), (PD_StringW*)((nint)desc + 48));
		apn((at*)((nint)self + 8), (at*)((nint)desc + 8));
		return self;
	}

	public unsafe static byte isEqual(PD_WidgetDesc* self, PD_WidgetDesc* desc)
	{
		PD_setUserError(0);
		if (self == desc)
		{
			return 1;
		}
		// A match needs equal types and a zero from bqr on the strings at 48; only then are the
		// property lists compared, and that byte becomes the result.
		if (*(int*)((nint)self + 4) == *(int*)((nint)desc + 4) && bqr((PD_StringW*)((nint)self + 48), (PD_StringW*)((nint)desc + 48)) == 0)
		{
			return PD_winUIPropListsEqual((at*)((nint)self + 8), (at*)((nint)desc + 8));
		}
		return 0;
	}

	public unsafe static int getWidgetType(PD_WidgetDesc* self)
	{
		PD_setUserError(0);
		return *(int*)((nint)self + 4);
	}

	public unsafe static PD_WinFormDesc* assign(PD_WinFormDesc* self, PD_WinFormDesc* desc)
	{
		PD_setUserError(0);
		if (self == desc)
		{
			return self;
		}
		// afk runs first so that any form self already owns is disposed and freed before its
		// fields are overwritten; without it the form slot would be zeroed below with that form
		// still allocated and unreachable.
		afk(self);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 16) = *(int*)((nint)desc + 16);
		*(int*)((nint)self + 20) = *(int*)((nint)desc + 20);
		*(int*)((nint)self + 28) = *(int*)((nint)desc + 28);
		*(int*)((nint)self + 32) = *(int*)((nint)desc + 32);
		// The lists at 40 and 80 follow the copied words, the main-window flag at 120 is copied,
		// byte 12 is reset to 0, and brw copies the PD_PubObjVar part last. The handler slots from
		// 128 to 168 and byte 121 are not copied, so self starts with no form and keeps its own
		// handlers.
		apn((at*)((nint)self + 40), (at*)((nint)desc + 40));
		aru((bf*)((nint)self + 80), (bf*)((nint)desc + 80));
		*(byte*)((nint)self + 120) = *(byte*)((nint)desc + 120);
		*(sbyte*)((nint)self + 12) = 0;
		brw((PD_PubObjVar*)self, (PD_PubObjVar*)desc);
		return self;
	}

	/// <summary>
	/// Checks run in order: the PD_PubObjVar part through brq, the property lists at 40, the form
	/// slot word at 8, the widget lists, then the main-window flag. Because the form slot is
	/// compared, two descriptions that each own a different live form are unequal.
	/// </summary>
	public unsafe static byte isEqual(PD_WinFormDesc* self, PD_WinFormDesc* desc)
	{
		PD_setUserError(0);
		if (self == desc)
		{
			return 1;
		}
		if (brq((PD_PubObjVar*)self, (PD_PubObjVar*)desc) == 0)
		{
			return 0;
		}
		if (PD_winUIPropListsEqual((at*)((nint)self + 40), (at*)((nint)desc + 40)) == 0)
		{
			return 0;
		}
		byte result;
		if (*(int*)((nint)self + 8) == *(int*)((nint)desc + 8) && arv((bf*)((nint)self + 80), (bf*)((nint)desc + 80)) != 0 && *(byte*)((nint)self + 120) == *(byte*)((nint)desc + 120))
		{
			result = 1;
		}
		else
		{
			result = 0;
		}
		return result;
	}

	/// <summary>
	/// Fills the three words in the order construct(PD_PubInterface*) zeroes them and reports 1.
	/// </summary>
	public unsafe static int getPubInterface(PD_PubInterface* iStruct)
	{
		PD_setUserError(0);
		*(int*)iStruct = Module.rx;
		*(int*)((nint)iStruct + 4) = Module.pi;
		*(int*)((nint)iStruct + 8) = Module.pj;
		return 1;
	}

	public unsafe static byte isFormCreated(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		byte result;
		// ago sets this slot and afk clears it back to 0, so a nonzero slot means a form has been
		// built and not yet destroyed through them.
		if (*(nint*)((nint)self + 8) == 0)
		{
			result = 0;
		}
		else
		{
			result = 1;
		}
		return result;
	}

	public unsafe static int registerFormDesc(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		// Hands the description to the native store, then sets byte 121 to 1; the result is 1
		// whatever PD_addWinFormDesc returns.
		PD_addWinFormDesc(self);
		*(sbyte*)((nint)self + 121) = 1;
		return 1;
	}

	public unsafe static PD_WForm* getForm(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		PD_setUserError(0);
		// With no form yet, ago builds one in run mode (1); because && stops early, ago is not
		// called when a form already exists. A status above 2 from ago gives null, otherwise the
		// now filled slot is returned.
		if (*(nint*)((nint)self + 8) == 0 && ago(self, 1) > 2)
		{
			return null;
		}
		return (PD_WForm*)(*(nint*)((nint)self + 8));
	}

	public unsafe static int destroyForm(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		// Passes on a status above 2 from afk and reports 1 otherwise, including when there was no
		// form to destroy.
		int result = afk(self);
		if (result > 2)
		{
			return result;
		}
		return 1;
	}

	public unsafe static byte isMainWindow(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		// Reads the same byte at 120 that assign copies and isEqual compares.
		return *(byte*)((nint)self + 120);
	}

	public unsafe static int setMainWindow(PD_WinFormDesc* self, byte mainWindow)
	{
		PD_setUserError(0);
		// Setting the flag first clears it on the current main description, if there is one; the
		// nested call passes 0, so it recurses no further. If self already is the main
		// description, its flag is cleared and then set again at once.
		if (mainWindow != 0)
		{
			PD_WinFormDesc* mainDesc = PD_getMainWinFormDesc();
			if (mainDesc != null)
			{
				setMainWindow(mainDesc, 0);
			}
		}
		*(byte*)((nint)self + 120) = mainWindow;
		return 1;
	}

	public unsafe static int getPropertyList(PD_WinFormDesc* self, at* propList)
	{
		PD_setUserError(0);
		// Passes the caller's list first and the description's list at 40 second, the reverse of
		// setPropertyList.
		apn(propList, (at*)((nint)self + 40));
		return 1;
	}

	public unsafe static int setPropertyList(PD_WinFormDesc* self, at* propList)
	{
		PD_setUserError(0);
		apn((at*)((nint)self + 40), propList);
		return 1;
	}

	public unsafe static int getWidgetList(PD_WinFormDesc* self, bf* widgetList)
	{
		PD_setUserError(0);
		// Same argument order as getPropertyList, here for the widget list at 80 through aru.
		aru(widgetList, (bf*)((nint)self + 80));
		return 1;
	}

	public unsafe static int setWidgetList(PD_WinFormDesc* self, bf* widgetList)
	{
		PD_setUserError(0);
		aru((bf*)((nint)self + 80), widgetList);
		return 1;
	}

	/// <summary>
	/// The handler is always stored in the description so that a form created later can pick it up.
	/// It is forwarded to the live form only when one exists. The five setters below follow the
	/// same pattern; the six slots hold whole pointers, from 128 in steps of 8.
	/// </summary>
	public unsafe static int setCmdHandler(PD_WinFormDesc* self, PD_WinFormCmdHandler* obj)
	{
		PD_setUserError(0);
		*(void**)((nint)self + 128) = obj;
		int result;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			// When acu finds no managed form it returns 0, which is not above 2, so the setter
			// still reports 1; only a status above 2 from the form's own setter is passed back.
			result = acu(form, obj);
			if (result > 2)
			{
				return result;
			}
		}
		return 1;
	}

	/// <summary>
	/// ago hands the slot at 136 to setWinEvtHandler when it builds a form later, so a handler set
	/// before showForm still reaches the form.
	/// </summary>
	public unsafe static int setEvtHandler(PD_WinFormDesc* self, PD_WinEvtHandler* obj)
	{
		PD_setUserError(0);
		*(void**)((nint)self + 136) = obj;
		int result;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			result = acv(form, obj);
			if (result > 2)
			{
				return result;
			}
		}
		return 1;
	}

	/// <summary>
	/// Slot 144, handed to setWinEvtCallback by ago when it builds a form later.
	/// </summary>
	public unsafe static int setEvtCallback(PD_WinFormDesc* self, PD_WinEvtCallback* obj)
	{
		PD_setUserError(0);
		*(void**)((nint)self + 144) = obj;
		int result;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			result = acw(form, obj);
			if (result > 2)
			{
				return result;
			}
		}
		return 1;
	}

	/// <summary>
	/// Slot 152, handed to setWinClosingHandler by ago when it builds a form later.
	/// </summary>
	public unsafe static int setClosingHandler(PD_WinFormDesc* self, PD_WinClosingHandler* obj)
	{
		PD_setUserError(0);
		*(void**)((nint)self + 152) = obj;
		int result;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			result = acx(form, obj);
			if (result > 2)
			{
				return result;
			}
		}
		return 1;
	}

	/// <summary>
	/// Slot 160, handed to setWinClosedHandler by ago when it builds a form later.
	/// </summary>
	public unsafe static int setClosedHandler(PD_WinFormDesc* self, PD_WinClosedHandler* obj)
	{
		PD_setUserError(0);
		*(void**)((nint)self + 160) = obj;
		int result;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			result = acy(form, obj);
			if (result > 2)
			{
				return result;
			}
		}
		return 1;
	}

	/// <summary>
	/// Slot 168, handed to setWinWidgetNameChangedHandler by ago when it builds a form later.
	/// </summary>
	public unsafe static int setWidgetNameChangedHandler(PD_WinFormDesc* self, PD_WinWidgetNameChangedHandler* obj)
	{
		PD_setUserError(0);
		*(void**)((nint)self + 168) = obj;
		int result;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			result = acz(form, obj);
			if (result > 2)
			{
				return result;
			}
		}
		return 1;
	}

	public unsafe static int raiseEvent(PD_WinFormDesc* self, char* eventID, char* formName, char* objName, char* selection, int mouseX, int mouseY, int mouseWheel, int keyID, byte shift, byte ctrl, byte alt, char* auxData1, char* auxData2)
	{
		PD_setUserError(0);
		// Unlike the handler setters, result starts at 0, so a description without a form reports
		// 0. With a form, ada reports 1 once the event is delivered, or 0 when no managed form is
		// behind the native one.
		int result = 0;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			result = ada(form, eventID, formName, objName, selection, mouseX, mouseY, mouseWheel, keyID, shift, ctrl, alt, auxData1, auxData2);
			if (result > 2)
			{
				return result;
			}
		}
		return result;
	}

	public unsafe static int updateForm(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		int result;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			// adb calls Update on the managed form; without a form the call reports 1 all the
			// same.
			result = adb(form);
			if (result > 2)
			{
				return result;
			}
		}
		return 1;
	}

	public unsafe static int registerEvent(PD_WinFormDesc* self, char* compName, char* evtTypeName, char* widgetName, char* widgetNameScope, byte consume)
	{
		PD_setUserError(0);
		int result;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			// Nothing is kept in the description, so a registration made before the form exists is
			// dropped with a result of 1, and ago does not replay registrations when it builds a
			// form later.
			result = adc(form, compName, evtTypeName, widgetName, widgetNameScope, consume);
			if (result > 2)
			{
				return result;
			}
		}
		return 1;
	}

	public unsafe static int unregisterEvent(PD_WinFormDesc* self, char* compName, char* evtTypeName, char* widgetName, char* widgetNameScope, byte consume)
	{
		PD_setUserError(0);
		int result;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			// ade reports 0 when removeEventCallback had nothing to remove; 0 is not above 2, so
			// that case also ends in 1 here.
			result = ade(form, compName, evtTypeName, widgetName, widgetNameScope, consume);
			if (result > 2)
			{
				return result;
			}
		}
		return 1;
	}

	public unsafe static int setWinFormIntPtr(PD_WinFormDesc* self, void* formIntPtr)
	{
		PD_setUserError(0);
		// Returns 0 without a form, otherwise the status of ads: 1 once the entry targets the new
		// managed form, or 0 when the native form has no entry.
		int result = 0;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			result = ads(form, formIntPtr);
			if (result > 2)
			{
				return result;
			}
		}
		return result;
	}

	public unsafe static int showForm(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		int result;
		// The form is built on demand in run mode, unlike hideForm and the window calls below it,
		// which return 0 when no form exists.
		if (*(nint*)((nint)self + 8) == 0)
		{
			result = ago(self, 1);
			if (result > 2)
			{
				return result;
			}
		}
		// The slot is read again rather than from a saved copy, since ago may have just filled it.
		result = adt(*(nint*)((nint)self + 8));
		if (result > 2)
		{
			return result;
		}
		return 1;
	}

	public unsafe static int showFormModal(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		int result;
		if (*(nint*)((nint)self + 8) == 0)
		{
			result = ago(self, 1);
			if (result > 2)
			{
				return result;
			}
		}
		// adu calls ShowDialog, which does not return until the modal form closes, so this call
		// blocks for that long.
		result = adu(*(nint*)((nint)self + 8));
		if (result > 2)
		{
			return result;
		}
		return 1;
	}

	public unsafe static int hideForm(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		// Returns 0 without a form, otherwise adw's result: 1 after Hide, or 0 when no managed
		// form is found. placeForm, minimizeForm, maximizeForm, restoreForm, activateForm and
		// refreshForm below share this shape.
		int result = 0;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			result = adw(form);
			if (result > 2)
			{
				return result;
			}
		}
		return result;
	}

	public unsafe static int placeForm(PD_WinFormDesc* self, int x1, int y1, int x2, int y2, int margin)
	{
		PD_setUserError(0);
		int result = 0;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			// adx shrinks the rectangle by margin on each side before setting the form's bounds.
			result = adx(form, x1, y1, x2, y2, margin);
			if (result > 2)
			{
				return result;
			}
		}
		return result;
	}

	public unsafe static int minimizeForm(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		int result = 0;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			result = ady(form);
			if (result > 2)
			{
				return result;
			}
		}
		return result;
	}

	public unsafe static int maximizeForm(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		int result = 0;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			result = adz(form);
			if (result > 2)
			{
				return result;
			}
		}
		return result;
	}

	public unsafe static int restoreForm(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		int result = 0;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			result = aea(form);
			if (result > 2)
			{
				return result;
			}
		}
		return result;
	}

	public unsafe static int activateForm(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		int result = 0;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			result = aeb(form);
			if (result > 2)
			{
				return result;
			}
		}
		return result;
	}

	public unsafe static int refreshForm(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		int result = 0;
		nint form = *(nint*)((nint)self + 8);
		if (form != 0)
		{
			result = aec(form);
			if (result > 2)
			{
				return result;
			}
		}
		return result;
	}

	public unsafe static uint getCount(ah* self)
	{
		// Reads the word at 4 as the count, the same word the matching one-word assign helper
		// copies.
		return (uint)(*(int*)((nint)self + 4));
	}

	public unsafe static uint getCount(an* self)
	{
		return (uint)(*(int*)((nint)self + 4));
	}

	public unsafe static uint getCount(au* self)
	{
		return (uint)(*(int*)((nint)self + 4));
	}

	public unsafe static uint getCount(ba* self)
	{
		return (uint)(*(int*)((nint)self + 4));
	}

	public unsafe static uint getCount(bi* self)
	{
		return (uint)(*(int*)((nint)self + 4));
	}

	public unsafe static uint getCount(bs* self)
	{
		return (uint)(*(int*)((nint)self + 4));
	}

	[SpecialName]
	public unsafe static br* construct(br* self)
	{
		// GCHandle.Alloc(null) makes a Normal handle with no target; its IntPtr is stored as a
		// 32-bit value in the first word, where assign, getWinForm and afk read it back.
		GCHandle handle = GCHandle.Alloc(null);
		*(int*)self = ((IntPtr)handle).ToInt32();
		return self;
	}

	/// <summary>
	/// Retargets the handle already stored in the entry instead of allocating a new one, so the
	/// stored handle value stays the same.
	/// </summary>
	public unsafe static br* assign(br* self, pd_wformx target)
	{
		GCHandle handle = (GCHandle)new IntPtr(*(int*)self);
		handle.Target = target;
		return self;
	}

	public unsafe static br* assign(br* self, br* other)
	{
		// Each entry keeps its own handle; afterwards both handles target the same pd_wformx, and
		// freeing one leaves the other's target intact.
		GCHandle otherHandle = (GCHandle)new IntPtr(*(int*)other);
		pd_wformx obj = (pd_wformx)otherHandle.Target;
		GCHandle handle = (GCHandle)new IntPtr(*(int*)self);
		handle.Target = obj;
		return self;
	}

	/// <summary>
	/// getWinForm and toWinForm both rebuild the handle from the first word and cast its target; a
	/// handle with no target yields null.
	/// </summary>
	public unsafe static pd_wformx getWinForm(br* self)
	{
		GCHandle handle = (GCHandle)new IntPtr(*(int*)self);
		return (pd_wformx)handle.Target;
	}

	public unsafe static pd_wformx toWinForm(br* self)
	{
		GCHandle handle = (GCHandle)new IntPtr(*(int*)self);
		return (pd_wformx)handle.Target;
	}

	public unsafe static uint getCount(ca* self)
	{
		return (uint)(*(int*)((nint)self + 4));
	}

	public unsafe static uint getCount(ab* self)
	{
		return (uint)(*(int*)((nint)self + 4));
	}

	public unsafe static uint getCount(cp* self)
	{
		return (uint)(*(int*)((nint)self + 4));
	}

	/// <summary>
	/// Returns the byte at 28 as it is; initialize(fl*) and initialize(gi*) set this same byte to 1
	/// for their types.
	/// </summary>
	public unsafe static byte ownsItems(ag* self)
	{
		PD_setUserError(0);
		return *(byte*)((nint)self + 28);
	}

	/// <summary>
	/// A zero byte at 20 counts as empty whatever the count at 12 holds; otherwise the list is
	/// empty only when that count is 0. With the byte at 1 and a count of 3 the result is 0, and
	/// with the byte at 0 and a count of 3 it is 1. The isEmpty helpers below repeat this, except
	/// fl and gi, which read the count at 16.
	/// </summary>
	public unsafe static byte isEmpty(ag* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 20) == 0)
		{
			return 1;
		}
		return (byte)((*(int*)((nint)self + 12) == 0) ? 1u : 0u);
	}

	public unsafe static byte ownsItems(am* self)
	{
		PD_setUserError(0);
		return *(byte*)((nint)self + 28);
	}

	public unsafe static byte isEmpty(am* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 20) == 0)
		{
			return 1;
		}
		return (byte)((*(int*)((nint)self + 12) == 0) ? 1u : 0u);
	}

	public unsafe static byte ownsItems(at* self)
	{
		PD_setUserError(0);
		return *(byte*)((nint)self + 28);
	}

	public unsafe static byte isEmpty(at* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 20) == 0)
		{
			return 1;
		}
		return (byte)((*(int*)((nint)self + 12) == 0) ? 1u : 0u);
	}

	public unsafe static byte ownsItems(az* self)
	{
		PD_setUserError(0);
		return *(byte*)((nint)self + 28);
	}

	public unsafe static byte isEmpty(az* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 20) == 0)
		{
			return 1;
		}
		return (byte)((*(int*)((nint)self + 12) == 0) ? 1u : 0u);
	}

	public unsafe static byte ownsItems(bf* self)
	{
		PD_setUserError(0);
		return *(byte*)((nint)self + 28);
	}

	public unsafe static byte isEmpty(bf* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 20) == 0)
		{
			return 1;
		}
		return (byte)((*(int*)((nint)self + 12) == 0) ? 1u : 0u);
	}

	public unsafe static byte ownsItems(bh* self)
	{
		PD_setUserError(0);
		return *(byte*)((nint)self + 28);
	}

	public unsafe static byte isEmpty(bh* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 20) == 0)
		{
			return 1;
		}
		return (byte)((*(int*)((nint)self + 12) == 0) ? 1u : 0u);
	}

	/// <summary>
	/// The byte at 4, which initialize(bq*) sets to 1, must be set. Then emptiness is judged by the
	/// count at 12 when byte 16 is set and by the pointer at 8 otherwise, and last the word at 20
	/// must equal bbb(self). With byte 4 set, byte 16 clear, a nonzero pointer at 8 and word 20
	/// equal to bbb the result is 1; a null pointer at 8 gives 0.
	/// </summary>
	public unsafe static byte isValid(bq* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 4) != 0)
		{
			bool empty;
			if (*(byte*)((nint)self + 16) != 0)
			{
				empty = *(int*)((nint)self + 12) == 0;
			}
			else
			{
				empty = *(nint*)((nint)self + 8) == 0;
			}
			if (!empty)
			{
				return (byte)((*(int*)((nint)self + 20) == (int)Module.bbb(self)) ? 1u : 0u);
			}
		}
		return 0;
	}

	public unsafe static byte ownsItems(bx* self)
	{
		PD_setUserError(0);
		return *(byte*)((nint)self + 28);
	}

	public unsafe static byte isEmpty(bx* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 20) == 0)
		{
			return 1;
		}
		return (byte)((*(int*)((nint)self + 12) == 0) ? 1u : 0u);
	}

	public unsafe static byte ownsItems(bz* self)
	{
		PD_setUserError(0);
		return *(byte*)((nint)self + 28);
	}

	public unsafe static byte isEmpty(bz* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 20) == 0)
		{
			return 1;
		}
		return (byte)((*(int*)((nint)self + 12) == 0) ? 1u : 0u);
	}

	public unsafe static byte ownsItems(co* self)
	{
		PD_setUserError(0);
		return *(byte*)((nint)self + 28);
	}

	public unsafe static byte isEmpty(co* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 20) == 0)
		{
			return 1;
		}
		return (byte)((*(int*)((nint)self + 12) == 0) ? 1u : 0u);
	}

	public unsafe static ew* assign(ew* self, ew* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public unsafe static ex* assign(ex* self, ex* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public static void construct(ev* self)
	{
		bbh(self, 0u, 0);
	}

	public static void construct(fb* self)
	{
		bcd(self, 0u, 64u, 0);
	}

	public unsafe static uint getCount(ew* self)
	{
		return (uint)(*(int*)((nint)self + 4));
	}

	/// <summary>
	/// Clears the two words at 8, the byte at 5 that clearChanged tests and the byte at 4;
	/// initialize(ae*) differs only by writing 1 to that last byte.
	/// </summary>
	public unsafe static int invalidate(ae* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 0;
		return 1;
	}

	/// <summary>
	/// Returns 0 without writing when the byte at 5 is already clear, and 1 after clearing it, so
	/// the result tells whether the byte was set.
	/// </summary>
	public unsafe static int clearChanged(ae* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 5) == 0)
		{
			return 0;
		}
		*(sbyte*)((nint)self + 5) = 0;
		return 1;
	}

	/// <summary>
	/// Writes the index to the first word and the pointer value to the word at 4; construct(ad*)
	/// zeroes these same words plus the one at 8.
	/// </summary>
	public unsafe static void setEntry(ad* self, uint index, PD_Var* value)
	{
		*(int*)self = (int)index;
		*(int*)((nint)self + 4) = (int)value;
	}

	public unsafe static int invalidate(ak* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 0;
		return 1;
	}

	public unsafe static int clearChanged(ak* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 5) == 0)
		{
			return 0;
		}
		*(sbyte*)((nint)self + 5) = 0;
		return 1;
	}

	public unsafe static void setEntry(aj* self, uint index, PD_StringW* value)
	{
		*(int*)self = (int)index;
		*(int*)((nint)self + 4) = (int)value;
	}

	public unsafe static int invalidate(aq* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 0;
		return 1;
	}

	public unsafe static int clearChanged(aq* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 5) == 0)
		{
			return 0;
		}
		*(sbyte*)((nint)self + 5) = 0;
		return 1;
	}

	public unsafe static void setEntry(ap* self, uint index, PD_WinUIProperty* value)
	{
		*(int*)self = (int)index;
		*(int*)((nint)self + 4) = (int)value;
	}

	public unsafe static int invalidate(ax* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 0;
		return 1;
	}

	public unsafe static int clearChanged(ax* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 5) == 0)
		{
			return 0;
		}
		*(sbyte*)((nint)self + 5) = 0;
		return 1;
	}

	public unsafe static void setEntry(aw* self, uint index, PD_WFormCmdWidgetDesc* value)
	{
		*(int*)self = (int)index;
		*(int*)((nint)self + 4) = (int)value;
	}

	public unsafe static int invalidate(bd* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 0;
		return 1;
	}

	public unsafe static int clearChanged(bd* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 5) == 0)
		{
			return 0;
		}
		*(sbyte*)((nint)self + 5) = 0;
		return 1;
	}

	public unsafe static void setEntry(bc* self, uint index, PD_WidgetDesc* value)
	{
		*(int*)self = (int)index;
		*(int*)((nint)self + 4) = (int)value;
	}

	public unsafe static int invalidate(bl* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 0;
		return 1;
	}

	public unsafe static int clearChanged(bl* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 5) == 0)
		{
			return 0;
		}
		*(sbyte*)((nint)self + 5) = 0;
		return 1;
	}

	public unsafe static void setEntry(bk* self, uint index, int* value)
	{
		*(int*)self = (int)index;
		*(int*)((nint)self + 4) = (int)value;
	}

	/// <summary>
	/// Zeroes the fields from 8 to 36 and then sets byte 4 to 1, the flag isValid tests first. A
	/// freshly initialized bq still fails isValid, since its pointer at 8 and count at 12 are both
	/// zero.
	/// </summary>
	public unsafe static int initialize(bq* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 12) = 0;
		*(sbyte*)((nint)self + 16) = 0;
		*(int*)((nint)self + 20) = 0;
		*(int*)((nint)self + 24) = 0;
		*(int*)((nint)self + 28) = 0;
		*(int*)((nint)self + 32) = 0;
		*(sbyte*)((nint)self + 36) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	public unsafe static byte ownsItems(ev* self)
	{
		PD_setUserError(0);
		return *(byte*)((nint)self + 28);
	}

	public unsafe static byte isEmpty(ev* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 20) == 0)
		{
			return 1;
		}
		return (byte)((*(int*)((nint)self + 12) == 0) ? 1u : 0u);
	}

	public unsafe static byte ownsItems(fb* self)
	{
		PD_setUserError(0);
		return *(byte*)((nint)self + 28);
	}

	public unsafe static byte isEmpty(fb* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 20) == 0)
		{
			return 1;
		}
		return (byte)((*(int*)((nint)self + 12) == 0) ? 1u : 0u);
	}

	public unsafe static int invalidate(bv* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 0;
		return 1;
	}

	public unsafe static int clearChanged(bv* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 5) == 0)
		{
			return 0;
		}
		*(sbyte*)((nint)self + 5) = 0;
		return 1;
	}

	public unsafe static void setEntry(bu* self, uint index, br** value)
	{
		*(int*)self = (int)index;
		*(int*)((nint)self + 4) = (int)value;
	}

	public unsafe static int invalidate(cd* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 0;
		return 1;
	}

	public unsafe static int clearChanged(cd* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 5) == 0)
		{
			return 0;
		}
		*(sbyte*)((nint)self + 5) = 0;
		return 1;
	}

	public unsafe static void setEntry(cc* self, uint index, PD_WinFormDesc** value)
	{
		*(int*)self = (int)index;
		*(int*)((nint)self + 4) = (int)value;
	}

	public unsafe static int invalidate(cs* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 0;
		return 1;
	}

	public unsafe static int clearChanged(cs* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 5) == 0)
		{
			return 0;
		}
		*(sbyte*)((nint)self + 5) = 0;
		return 1;
	}

	public unsafe static void setEntry(cr* self, uint index, PD_WForm** value)
	{
		*(int*)self = (int)index;
		*(int*)((nint)self + 4) = (int)value;
	}

	public unsafe static fg* assign(fg* self, fg* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public unsafe static fh* assign(fh* self, fh* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public unsafe static uint getCount(fg* self)
	{
		return (uint)(*(int*)((nint)self + 4));
	}

	/// <summary>
	/// Same writes as invalidate(ae*) except that byte 4 ends as 1, so the two calls toggle that
	/// byte while both clear the byte at 5.
	/// </summary>
	public unsafe static int initialize(ae* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	/// <summary>
	/// Zeroes all three words; setEntry writes only the first two.
	/// </summary>
	[SpecialName]
	public unsafe static ad* construct(ad* self)
	{
		*(int*)self = 0;
		*(int*)((nint)self + 4) = 0;
		*(int*)((nint)self + 8) = 0;
		return self;
	}

	public unsafe static int initialize(ak* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static aj* construct(aj* self)
	{
		*(int*)self = 0;
		*(int*)((nint)self + 4) = 0;
		*(int*)((nint)self + 8) = 0;
		return self;
	}

	public unsafe static int initialize(aq* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static ap* construct(ap* self)
	{
		*(int*)self = 0;
		*(int*)((nint)self + 4) = 0;
		*(int*)((nint)self + 8) = 0;
		return self;
	}

	public unsafe static int initialize(ax* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static aw* construct(aw* self)
	{
		*(int*)self = 0;
		*(int*)((nint)self + 4) = 0;
		*(int*)((nint)self + 8) = 0;
		return self;
	}

	public unsafe static int initialize(bd* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static bc* construct(bc* self)
	{
		*(int*)self = 0;
		*(int*)((nint)self + 4) = 0;
		*(int*)((nint)self + 8) = 0;
		return self;
	}

	public unsafe static int initialize(bl* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static bk* construct(bk* self)
	{
		*(int*)self = 0;
		*(int*)((nint)self + 4) = 0;
		*(int*)((nint)self + 8) = 0;
		return self;
	}

	public unsafe static int invalidate(ez* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 0;
		return 1;
	}

	public unsafe static int clearChanged(ez* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 5) == 0)
		{
			return 0;
		}
		*(sbyte*)((nint)self + 5) = 0;
		return 1;
	}

	public unsafe static void setEntry(ey* self, uint index, PD_WinEvtStruct* value)
	{
		*(int*)self = (int)index;
		*(int*)((nint)self + 4) = (int)value;
	}

	public unsafe static byte ownsItems(fl* self)
	{
		PD_setUserError(0);
		return *(byte*)((nint)self + 28);
	}

	/// <summary>
	/// Same rule as the other isEmpty helpers, but the count is read at 16 instead of 12.
	/// </summary>
	public unsafe static byte isEmpty(fl* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 20) == 0)
		{
			return 1;
		}
		return (byte)((*(int*)((nint)self + 16) == 0) ? 1u : 0u);
	}

	/// <summary>
	/// Identity shortcut, then the words at 0 and 4 are copied.
	/// </summary>
	public unsafe static ff* assign(ff* self, ff* rec)
	{
		PD_setUserError(0);
		if (self == rec)
		{
			return self;
		}
		*(int*)self = *(int*)rec;
		*(int*)((nint)self + 4) = *(int*)((nint)rec + 4);
		return self;
	}

	public unsafe static byte isEqual(ff* self, ff* rec)
	{
		PD_setUserError(0);
		if (self == rec)
		{
			return 1;
		}
		byte result;
		// The first words must be equal under ==, while the second words go through bie, so the
		// result depends on how bie judges them.
		if (*(int*)self == *(int*)rec && bie(*(int*)((nint)self + 4), *(int*)((nint)rec + 4)) != 0)
		{
			result = 1;
		}
		else
		{
			result = 0;
		}
		return result;
	}

	public unsafe static int initialize(bv* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static bu* construct(bu* self)
	{
		*(int*)self = 0;
		*(int*)((nint)self + 4) = 0;
		*(int*)((nint)self + 8) = 0;
		return self;
	}

	public unsafe static int initialize(cd* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static cc* construct(cc* self)
	{
		*(int*)self = 0;
		*(int*)((nint)self + 4) = 0;
		*(int*)((nint)self + 8) = 0;
		return self;
	}

	public unsafe static int initialize(cs* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static cr* construct(cr* self)
	{
		*(int*)self = 0;
		*(int*)((nint)self + 4) = 0;
		*(int*)((nint)self + 8) = 0;
		return self;
	}

	/// <summary>
	/// Copies the byte at 4 first. The two words at 8 are copied only when the addresses at 8
	/// differ, which happens exactly when self and other differ. The words at 16 and 20 are copied
	/// last.
	/// </summary>
	public unsafe static fm* assign(fm* self, fm* other)
	{
		*(byte*)((nint)self + 4) = *(byte*)((nint)other + 4);
		fm* source = (fm*)((nint)other + 8);
		fm* target = (fm*)((nint)self + 8);
		PD_setUserError(0);
		if (target != source)
		{
			*(int*)target = *(int*)source;
			*(int*)((nint)target + 4) = *(int*)((nint)source + 4);
		}
		*(int*)((nint)self + 16) = *(int*)((nint)other + 16);
		*(int*)((nint)self + 20) = *(int*)((nint)other + 20);
		return self;
	}

	public unsafe static int initialize(ez* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static ey* construct(ey* self)
	{
		*(int*)self = 0;
		*(int*)((nint)self + 4) = 0;
		*(int*)((nint)self + 8) = 0;
		return self;
	}

	public unsafe static int invalidate(fj* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 0;
		return 1;
	}

	public unsafe static int clearChanged(fj* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 5) == 0)
		{
			return 0;
		}
		*(sbyte*)((nint)self + 5) = 0;
		return 1;
	}

	public unsafe static void setEntry(fi* self, uint index, ff* value)
	{
		*(int*)self = (int)index;
		*(int*)((nint)self + 4) = (int)value;
	}

	/// <summary>
	/// Zeroes the words at 32 and 36 and sets byte 28, the byte ownsItems(fl*) returns, to 1.
	/// </summary>
	public unsafe static int initialize(fl* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 32) = 0;
		*(int*)((nint)self + 36) = 0;
		*(sbyte*)((nint)self + 28) = 1;
		return 1;
	}

	/// <summary>
	/// Zeroes the words at 16 and 20, which assign(fm*) copies, and sets byte 4 to 1.
	/// </summary>
	public unsafe static int initialize(fm* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 16) = 0;
		*(int*)((nint)self + 20) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	public unsafe static int initialize(fj* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static fi* construct(fi* self)
	{
		*(int*)self = 0;
		*(int*)((nint)self + 4) = 0;
		*(int*)((nint)self + 8) = 0;
		return self;
	}

	public unsafe static int getNewBrushHandle()
	{
		PD_setUserError(0);
		// si is set when the type is initialized; a null si gives -1, the same no-handle value
		// addBrush uses.
		if (Module.si == null)
		{
			return -1;
		}
		// The store's one word holds the GCHandle value; turning it back into an IntPtr and
		// casting recovers the handle and its manager.
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.si);
		return ((PD_brushDepositoryManager)handle.Target).getNewHandle();
	}

	public unsafe static int addBrush(Brush brush, int type)
	{
		PD_setUserError(0);
		if (brush == null)
		{
			return -1;
		}
		if (Module.si == null)
		{
			return -1;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.si);
		return ((PD_brushDepositoryManager)handle.Target).addBrush(brush, type);
	}

	/// <summary>
	/// A null brush or a negative handle gives false before the store is checked; the add then goes
	/// through getBrushManager, which decodes the store as the other wrappers do inline.
	/// </summary>
	public unsafe static bool addBrush(Brush brush, int type, int brushHandle)
	{
		PD_setUserError(0);
		if (brush != null && brushHandle >= 0)
		{
			if (Module.si == null)
			{
				return false;
			}
			return getBrushManager(Module.si).addBrush(brush, type, brushHandle);
		}
		return false;
	}

	public unsafe static Brush getBrush(int brushHandle)
	{
		PD_setUserError(0);
		// Negative handles are rejected before the store lookup, so -1 from addBrush maps to null
		// here.
		if (brushHandle < 0)
		{
			return null;
		}
		if (Module.si == null)
		{
			return null;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.si);
		return ((PD_brushDepositoryManager)handle.Target).getBrush(brushHandle);
	}

	/// <summary>
	/// Rejects a negative handle, then leaves the answer to the manager; dispose goes through
	/// unchanged.
	/// </summary>
	public unsafe static bool deleteBrush(int brushHandle, bool dispose)
	{
		PD_setUserError(0);
		if (brushHandle < 0)
		{
			return false;
		}
		if (Module.si == null)
		{
			return false;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.si);
		return ((PD_brushDepositoryManager)handle.Target).deleteBrush(brushHandle, dispose);
	}

	public unsafe static bool deleteAllBrushes(bool dispose)
	{
		PD_setUserError(0);
		if (Module.si == null)
		{
			return false;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.si);
		return ((PD_brushDepositoryManager)handle.Target).deleteAllBrushes(dispose);
	}

	/// <summary>
	/// Writes whatever getNewBrushHandle returns, -1 included, and reports 1 in every case.
	/// </summary>
	public unsafe static int PD_getAvailableBrushHandleFromBrushDepository(int* brushHandle)
	{
		PD_setUserError(0);
		*brushHandle = Module.getNewBrushHandle();
		return 1;
	}

	/// <summary>
	/// The output is set to -1 before bks runs, so a type bks has no case for leaves -1 there and
	/// returns status 11. A SOLID type instead yields a new black SolidBrush, and the handle
	/// addBrush gives it is written out.
	/// </summary>
	public unsafe static int PD_addNewBrushToBrushDepository(int type, int* brushHandle)
	{
		PD_setUserError(0);
		*brushHandle = -1;
		Brush brush = Module.bks(type);
		if (brush == null)
		{
			return 11;
		}
		*brushHandle = Module.addBrush(brush, type);
		return 1;
	}

	public unsafe static int PD_deleteBrushFromBrushDepository(int brushHandle, byte dispose)
	{
		PD_setUserError(0);
		int disposeFlag;
		// Any nonzero byte asks for disposal; the bool answer from deleteBrush is then turned back
		// into 1 or 0.
		if (dispose != 0)
		{
			disposeFlag = 1;
		}
		else
		{
			disposeFlag = 0;
		}
		int result;
		if (Module.deleteBrush(brushHandle, disposeFlag != 0))
		{
			result = 1;
		}
		else
		{
			result = 0;
		}
		return result;
	}

	public unsafe static PD_brushDepositoryManager getBrushManager(gb* self)
	{
		// The same decode the other brush wrappers do inline, packaged for the addBrush overload
		// that takes a handle.
		GCHandle handle = (GCHandle)new IntPtr(*(int*)self);
		return (PD_brushDepositoryManager)handle.Target;
	}

	/// <summary>
	/// The pen wrappers mirror the brush ones through sk: a null pen or a missing store gives -1,
	/// otherwise the manager's new handle.
	/// </summary>
	public unsafe static int addPen(Pen pen)
	{
		PD_setUserError(0);
		if (pen == null)
		{
			return -1;
		}
		if (Module.sk == null)
		{
			return -1;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.sk);
		return ((PD_penDepositoryManager)handle.Target).addPen(pen);
	}

	public unsafe static bool addPen(Pen pen, int penHandle)
	{
		PD_setUserError(0);
		if (pen != null && penHandle >= 0)
		{
			if (Module.sk == null)
			{
				return false;
			}
			return getPenManager(Module.sk).addPen(pen, penHandle);
		}
		return false;
	}

	public unsafe static Pen getPen(int penHandle)
	{
		PD_setUserError(0);
		if (penHandle < 0)
		{
			return null;
		}
		if (Module.sk == null)
		{
			return null;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.sk);
		return ((PD_penDepositoryManager)handle.Target).getPen(penHandle);
	}

	/// <summary>
	/// Returns -1 for a negative handle or a missing store, otherwise the manager's list index for
	/// that handle.
	/// </summary>
	public unsafe static int getPenListIndex(int penHandle)
	{
		PD_setUserError(0);
		if (penHandle < 0)
		{
			return -1;
		}
		if (Module.sk == null)
		{
			return -1;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.sk);
		return ((PD_penDepositoryManager)handle.Target).getPenListIndex(penHandle);
	}

	public unsafe static bool deletePen(int penHandle, bool dispose)
	{
		PD_setUserError(0);
		if (penHandle < 0)
		{
			return false;
		}
		if (Module.sk == null)
		{
			return false;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.sk);
		return ((PD_penDepositoryManager)handle.Target).deletePen(penHandle, dispose);
	}

	public unsafe static bool deleteAllPens(bool dispose)
	{
		PD_setUserError(0);
		if (Module.sk == null)
		{
			return false;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.sk);
		return ((PD_penDepositoryManager)handle.Target).deleteAllPens(dispose);
	}

	/// <summary>
	/// Same byte-to-bool and bool-to-1-or-0 conversion as PD_deleteBrushFromBrushDepository, here
	/// for pens.
	/// </summary>
	public unsafe static int PD_deletePenFromPenDepository(int penHandle, byte dispose)
	{
		PD_setUserError(0);
		int disposeFlag;
		if (dispose != 0)
		{
			disposeFlag = 1;
		}
		else
		{
			disposeFlag = 0;
		}
		int result;
		if (Module.deletePen(penHandle, disposeFlag != 0))
		{
			result = 1;
		}
		else
		{
			result = 0;
		}
		return result;
	}

	public unsafe static PD_penDepositoryManager getPenManager(gc* self)
	{
		GCHandle handle = (GCHandle)new IntPtr(*(int*)self);
		return (PD_penDepositoryManager)handle.Target;
	}

	/// <summary>
	/// With no store the icon count is 0, unlike the add and lookup calls, which answer -1.
	/// </summary>
	public unsafe static int pd_getNumIconsInIconDepository()
	{
		PD_setUserError(0);
		if (Module.tj == null)
		{
			return 0;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.tj);
		return ((PD_iconDepositoryManager)handle.Target).getNumIcons();
	}

	public unsafe static int pd_addIconToIconDepository(Icon img)
	{
		PD_setUserError(0);
		if (img == null)
		{
			return -1;
		}
		if (Module.tj == null)
		{
			return -1;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.tj);
		return ((PD_iconDepositoryManager)handle.Target).addIcon(img);
	}

	public unsafe static bool pd_addIconToIconDepository(Icon img, int icHandle)
	{
		PD_setUserError(0);
		if (img != null && icHandle >= 0)
		{
			if (Module.tj == null)
			{
				return false;
			}
			return getIconManager(Module.tj).addIcon(img, icHandle);
		}
		return false;
	}

	public unsafe static Icon pd_getIconFromIconDepository(int icHandle)
	{
		PD_setUserError(0);
		if (icHandle < 0)
		{
			return null;
		}
		if (Module.tj == null)
		{
			return null;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.tj);
		return ((PD_iconDepositoryManager)handle.Target).getIcon(icHandle);
	}

	public unsafe static int pd_getIconHandleFromIconDepository(Icon img)
	{
		PD_setUserError(0);
		if (img == null)
		{
			return -1;
		}
		if (Module.tj == null)
		{
			return -1;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.tj);
		// The false argument goes to getIconHandle unchanged; the image wrappers pass false to
		// getImageHandle in the same way.
		return ((PD_iconDepositoryManager)handle.Target).getIconHandle(img, false);
	}

	/// <summary>
	/// Only the store is checked here; the index goes to the manager as given.
	/// </summary>
	public unsafe static int pd_getIconHandleFromListIndex(int index)
	{
		PD_setUserError(0);
		if (Module.tj == null)
		{
			return -1;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.tj);
		return ((PD_iconDepositoryManager)handle.Target).getIconHandleFromListIndex(index);
	}

	public unsafe static int pd_getIconPersistableCount()
	{
		PD_setUserError(0);
		if (Module.tj == null)
		{
			return 0;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.tj);
		return ((PD_iconDepositoryManager)handle.Target).getPersistableCount();
	}

	/// <summary>
	/// The handle and the flag go to the manager as given; only a missing store is answered here,
	/// with false.
	/// </summary>
	public unsafe static bool pd_setIconHandlePersistable(int icHandle, bool persistable)
	{
		PD_setUserError(0);
		if (Module.tj == null)
		{
			return false;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.tj);
		return ((PD_iconDepositoryManager)handle.Target).setIconHandlePersistable(icHandle, persistable);
	}

	public unsafe static bool pd_resetAllIconHandlePersistable()
	{
		PD_setUserError(0);
		if (Module.tj == null)
		{
			return false;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.tj);
		return ((PD_iconDepositoryManager)handle.Target).resetAllIconHandlePersistable();
	}

	public unsafe static bool pd_deleteNonPersistableIcons()
	{
		PD_setUserError(0);
		if (Module.tj == null)
		{
			return false;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.tj);
		return ((PD_iconDepositoryManager)handle.Target).deleteNonPersistableIcons();
	}

	/// <summary>
	/// The two overloads delete by handle or by Icon, and each rejects its own bad argument, a
	/// negative handle or a null icon, before the store is checked.
	/// </summary>
	public unsafe static bool pd_deleteIconFromIconDepository(int icHandle, bool dispose)
	{
		PD_setUserError(0);
		if (icHandle < 0)
		{
			return false;
		}
		if (Module.tj == null)
		{
			return false;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.tj);
		return ((PD_iconDepositoryManager)handle.Target).deleteIcon(icHandle, dispose);
	}

	public unsafe static bool pd_deleteIconFromIconDepository(Icon img, bool dispose)
	{
		PD_setUserError(0);
		if (img == null)
		{
			return false;
		}
		if (Module.tj == null)
		{
			return false;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.tj);
		return ((PD_iconDepositoryManager)handle.Target).deleteIcon(img, dispose);
	}

	public unsafe static bool pd_deleteAllIconsFromIconDepository(bool dispose)
	{
		PD_setUserError(0);
		if (Module.tj == null)
		{
			return false;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.tj);
		return ((PD_iconDepositoryManager)handle.Target).deleteAllIcons(dispose);
	}

	public unsafe static PD_iconDepositoryManager getIconManager(ge* self)
	{
		GCHandle handle = (GCHandle)new IntPtr(*(int*)self);
		return (PD_iconDepositoryManager)handle.Target;
	}

	public unsafe static gj* assign(gj* self, gj* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public unsafe static gk* assign(gk* self, gk* other)
	{
		*(int*)((nint)self + 4) = *(int*)((nint)other + 4);
		return self;
	}

	public static void construct(go* self)
	{
		bnp(self, 0u, 0);
	}

	public unsafe static uint getCount(gj* self)
	{
		return (uint)(*(int*)((nint)self + 4));
	}

	[SpecialName]
	public unsafe static gp* construct(gp* self)
	{
		// Same handle scheme as construct(br*), here for an image manager; assign later retargets
		// this handle rather than making a new one.
		GCHandle handle = GCHandle.Alloc(null);
		*(int*)self = ((IntPtr)handle).ToInt32();
		return self;
	}

	public unsafe static gp* assign(gp* self, PD_imageDepositoryManager target)
	{
		GCHandle handle = (GCHandle)new IntPtr(*(int*)self);
		handle.Target = target;
		return self;
	}

	public unsafe static PD_imageDepositoryManager getImageManager(gp* self)
	{
		GCHandle handle = (GCHandle)new IntPtr(*(int*)self);
		return (PD_imageDepositoryManager)handle.Target;
	}

	public unsafe static PD_imageDepositoryManager toImageManager(gp* self)
	{
		GCHandle handle = (GCHandle)new IntPtr(*(int*)self);
		return (PD_imageDepositoryManager)handle.Target;
	}

	public unsafe static byte ownsItems(gi* self)
	{
		PD_setUserError(0);
		return *(byte*)((nint)self + 28);
	}

	public unsafe static byte isEmpty(gi* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 20) == 0)
		{
			return 1;
		}
		return (byte)((*(int*)((nint)self + 16) == 0) ? 1u : 0u);
	}

	public unsafe static byte ownsItems(go* self)
	{
		PD_setUserError(0);
		return *(byte*)((nint)self + 28);
	}

	public unsafe static byte isEmpty(go* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 20) == 0)
		{
			return 1;
		}
		return (byte)((*(int*)((nint)self + 12) == 0) ? 1u : 0u);
	}

	/// <summary>
	/// Copies the byte at 4, the wide string at 8 through bql, and the words at 20 and 24, the same
	/// words initialize(gq*) zeroes.
	/// </summary>
	public unsafe static gq* assign(gq* self, gq* other)
	{
		*(byte*)((nint)self + 4) = *(byte*)((nint)other + 4);
		bql((PD_StringW*)((nint)self + 8), (PD_StringW*)((nint)other + 8));
		*(int*)((nint)self + 20) = *(int*)((nint)other + 20);
		*(int*)((nint)self + 24) = *(int*)((nint)other + 24);
		return self;
	}

	/// <summary>
	/// Like initialize(fl*): zeroes the words at 32 and 36 and sets the byte at 28 that
	/// ownsItems(gi*) returns.
	/// </summary>
	public unsafe static int initialize(gi* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 32) = 0;
		*(int*)((nint)self + 36) = 0;
		*(sbyte*)((nint)self + 28) = 1;
		return 1;
	}

	public unsafe static int invalidate(gm* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 0;
		return 1;
	}

	public unsafe static int clearChanged(gm* self)
	{
		PD_setUserError(0);
		if (*(byte*)((nint)self + 5) == 0)
		{
			return 0;
		}
		*(sbyte*)((nint)self + 5) = 0;
		return 1;
	}

	public unsafe static void setEntry(gl* self, uint index, gp** value)
	{
		*(int*)self = (int)index;
		*(int*)((nint)self + 4) = (int)value;
	}

	public unsafe static int initialize(gq* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 20) = 0;
		*(int*)((nint)self + 24) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	public unsafe static int initialize(gm* self)
	{
		PD_setUserError(0);
		*(int*)((nint)self + 8) = 0;
		*(int*)((nint)self + 8 + 4) = 0;
		*(sbyte*)((nint)self + 5) = 0;
		*(sbyte*)((nint)self + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static gl* construct(gl* self)
	{
		*(int*)self = 0;
		*(int*)((nint)self + 4) = 0;
		*(int*)((nint)self + 8) = 0;
		return self;
	}

	/// <summary>
	/// The image-list wrappers follow the store pattern through uu: a missing store gives 0 for the
	/// count, false for adds, renames and deletes, and null for lookups.
	/// </summary>
	public unsafe static int pd_getNumImageListsInImageListDepository()
	{
		PD_setUserError(0);
		if (Module.uu == null)
		{
			return 0;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.uu);
		return ((PD_imageListDepositoryManager)handle.Target).getNumImageLists();
	}

	/// <summary>
	/// Both the list and its name must be non-null; the add then goes through getImageListManager.
	/// </summary>
	public unsafe static bool pd_addImageListToImageListDepository(ImageList imgList, string name)
	{
		PD_setUserError(0);
		if (imgList == null)
		{
			return false;
		}
		if (name == null)
		{
			return false;
		}
		if (Module.uu == null)
		{
			return false;
		}
		return getImageListManager(Module.uu).addImageList(imgList, name);
	}

	public unsafe static ImageList pd_getImageListFromImageListDepository(string name)
	{
		PD_setUserError(0);
		if (name == null)
		{
			return null;
		}
		if (Module.uu == null)
		{
			return null;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.uu);
		return ((PD_imageListDepositoryManager)handle.Target).getImageList(name);
	}

	/// <summary>
	/// Negative indexes give null before the store is consulted; other indexes go to the manager
	/// unchanged.
	/// </summary>
	public unsafe static string pd_getImageListNameFromListIndex(int index)
	{
		PD_setUserError(0);
		if (index < 0)
		{
			return null;
		}
		if (Module.uu == null)
		{
			return null;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.uu);
		return ((PD_imageListDepositoryManager)handle.Target).getImageListNameFromIndex(index);
	}

	public unsafe static bool pd_setImageListNameInImageListDepository(ImageList imgList, string name)
	{
		PD_setUserError(0);
		if (imgList != null && name != null)
		{
			if (Module.uu == null)
			{
				return false;
			}
			return getImageListManager(Module.uu).setImageListName(imgList, name);
		}
		return false;
	}

	public unsafe static bool pd_deleteImageListFromImageListDepository(ImageList imgList, bool dispose)
	{
		PD_setUserError(0);
		if (imgList == null)
		{
			return false;
		}
		if (Module.uu == null)
		{
			return false;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.uu);
		return ((PD_imageListDepositoryManager)handle.Target).deleteImageList(imgList, dispose);
	}

	public unsafe static bool pd_deleteAllImageListsFromImageListDepository(bool dispose)
	{
		PD_setUserError(0);
		if (Module.uu == null)
		{
			return false;
		}
		GCHandle handle = (GCHandle)new IntPtr(*(int*)Module.uu);
		return ((PD_imageListDepositoryManager)handle.Target).deleteAllImageLists(dispose);
	}

	public unsafe static PD_imageListDepositoryManager getImageListManager(gs* self)
	{
		GCHandle handle = (GCHandle)new IntPtr(*(int*)self);
		return (PD_imageListDepositoryManager)handle.Target;
	}

	/// <summary>
	/// Stored by PD_setIgnoreWindowsEvents.
	/// </summary>
	public static byte my;

	/// <summary>
	/// The window handle and the main form's IntPtr, kept as their setters hand them over.
	/// </summary>
	public unsafe static void* nv;

	public unsafe static void* nw;

	/// <summary>
	/// The brush, pen, icon and image list stores, made when the module is loaded.
	/// </summary>
	public unsafe static gb* si = (gb*)newStore(new PD_brushDepositoryManager());

	/// <summary>
	/// Static field initializers run in textual order when Module is initialized, so si, sk, tj, uu
	/// and the shared image store each hold a store before any wrapper reads them, unless a field
	/// is later replaced.
	/// </summary>
	public unsafe static gc* sk = (gc*)newStore(new PD_penDepositoryManager());

	public unsafe static ge* tj = (ge*)newStore(new PD_iconDepositoryManager());

	public unsafe static gs* uu = (gs*)newStore(new PD_imageListDepositoryManager());

	/// <summary>
	/// The shared image store, index 0 of the image calls; no other index has a store.
	/// </summary>
	unsafe static gp* sharedImageStore = (gp*)newStore(new PD_imageDepositoryManager());

	/// <summary>
	/// A store is one native word holding the GCHandle of its manager, the scheme that
	/// getBrushManager and the other readers undo.
	/// </summary>
	unsafe static void* newStore(object manager)
	{
		// The four bytes hold the handle value as a 32-bit int, the width every reader uses when
		// it rebuilds the handle with new IntPtr(*(int*)store). GCHandle.Alloc makes a Normal
		// handle, which keeps the manager from being collected while the handle exists.
		void* self = (void*)Marshal.AllocHGlobal(4);
		*(int*)self = GCHandle.ToIntPtr(GCHandle.Alloc(manager)).ToInt32();
		return self;
	}

	unsafe static gp* imageStore(int index)
	{
		// Only index 0 maps to a store. Index 0 reaches the shared image store, while index 1
		// gives null, so the count call answers 0, adds answer -1 or false, and lookups give null.
		return (index == 0) ? sharedImageStore : null;
	}

	/// <summary>
	/// A new brush of the given type with the brush editor's defaults; a texture brush needs an
	/// image, so that type and unknown types give null.
	/// </summary>
	public static Brush bks(int type)
	{
		// The int is cast to the brush editor's enum; a value matching none of the three cases
		// reaches the null return.
		switch ((obvafen.PD_CompGraphicBrushEditor.BRUSH_TYPE)type)
		{
		case obvafen.PD_CompGraphicBrushEditor.BRUSH_TYPE.GRADIENT:
			// A 10 by 10 rectangle running from black to white along the backward diagonal.
			return new System.Drawing.Drawing2D.LinearGradientBrush(new RectangleF(0, 0, 10, 10), Color.Black, Color.White, System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal);
		case obvafen.PD_CompGraphicBrushEditor.BRUSH_TYPE.HATCH:
			return new System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.BackwardDiagonal, Color.Black);
		case obvafen.PD_CompGraphicBrushEditor.BRUSH_TYPE.SOLID:
			return new SolidBrush(Color.Black);
		}
		return null;
	}

	/// <summary>
	/// Image wrappers: the icon ones with the store chosen by index. -1, null, 0 or false when
	/// there is no store or the argument is rejected.
	/// </summary>
	public unsafe static int pd_getNumImagesInImageDepository(int index)
	{
		PD_setUserError(0);
		gp* store = imageStore(index);
		// index selects the store through imageStore; with no store the count is 0.
		return (store == null) ? 0 : getImageManager(store).getNumImages();
	}

	public unsafe static bool pd_addImageToImageDepository(int index, Image img, int imgHandle)
	{
		PD_setUserError(0);
		gp* store = imageStore(index);
		// A null image, a negative handle or a missing store each give false before the manager is
		// reached.
		if (img == null || imgHandle < 0 || store == null)
		{
			return false;
		}
		return getImageManager(store).addImage(img, imgHandle);
	}

	public unsafe static int pd_addImageToImageDepository(int index, Image img)
	{
		PD_setUserError(0);
		gp* store = imageStore(index);
		return (img == null || store == null) ? -1 : getImageManager(store).addImage(img);
	}

	public unsafe static Image pd_getImageFromImageDepository(int index, int imgHandle)
	{
		PD_setUserError(0);
		gp* store = imageStore(index);
		// A negative handle or an index other than 0 gives null.
		return (imgHandle < 0 || store == null) ? null : getImageManager(store).getImage(imgHandle);
	}

	public unsafe static int pd_getImageHandleFromImageDepository(int index, Image img)
	{
		PD_setUserError(0);
		gp* store = imageStore(index);
		return (img == null || store == null) ? -1 : getImageManager(store).getImageHandle(img, false);
	}

	public unsafe static int pd_getImageHandleFromListIndex(int index, int listIndex)
	{
		PD_setUserError(0);
		gp* store = imageStore(index);
		return (store == null) ? -1 : getImageManager(store).getImageHandleFromListIndex(listIndex);
	}

	public unsafe static bool pd_deleteImageFromImageDepository(int index, Image img, bool dispose)
	{
		PD_setUserError(0);
		gp* store = imageStore(index);
		// && stops at the first false test, so the manager is called only with a non-null image
		// and a store.
		return img != null && store != null && getImageManager(store).deleteImage(img, dispose);
	}

	public unsafe static bool pd_deleteImageFromImageDepository(int index, int imgHandle, bool dispose)
	{
		PD_setUserError(0);
		gp* store = imageStore(index);
		return imgHandle >= 0 && store != null && getImageManager(store).deleteImage(imgHandle, dispose);
	}

	public unsafe static bool pd_deleteAllImagesFromImageDepository(int index, bool dispose)
	{
		PD_setUserError(0);
		gp* store = imageStore(index);
		return store != null && getImageManager(store).deleteAllImages(dispose);
	}

	/// <summary>
	/// The name and the image list at a list index; false, with both left as they were, when the
	/// index has no entry.
	/// </summary>
	public unsafe static bool pd_getImageListEntryFromImageListDepository(int index, ref ImageList imgList, ref string name)
	{
		PD_setUserError(0);
		if (Module.uu == null)
		{
			return false;
		}
		// The list is fetched by the name found at the index, not by the index itself; name is
		// written before imgList, and neither is touched on the false paths.
		PD_imageListDepositoryManager manager = getImageListManager(Module.uu);
		string entryName = manager.getImageListNameFromIndex(index);
		if (entryName == null)
		{
			return false;
		}
		name = entryName;
		imgList = manager.getImageList(entryName);
		return true;
	}

	/// <summary>
	/// Converts a native property list (its count at 4) into the managed list that
	/// PD_WidgetMgr.setPropertyList takes, with its spare trailing slot. Each property holds its name
	/// and its value as wide strings at 0 and 12.
	/// </summary>
	public unsafe static int zp(ref obvafen.PD_WidgetMgr.WidgetProperty[] propertyList, at* propList)
	{
		PD_setUserError(0);
		// The count word at 4 is read as uint, and the array gets one slot more than the count. A
		// count of 2 gives a 3-entry array with entries 0 and 1 filled and entry 2 left with a
		// null name and value.
		uint count = (uint)(*(int*)((nint)propList + 4));
		propertyList = new obvafen.PD_WidgetMgr.WidgetProperty[count + 1];
		for (uint i = 0; i < count; i++)
		{
			// apl gives the property at index i; each wide string is copied into a new managed
			// string.
			PD_WinUIProperty* prop = apl(propList, i);
			propertyList[i].name = new string(bqo((PD_StringW*)prop));
			propertyList[i].value = new string(bqo((PD_StringW*)((nint)prop + 12)));
		}
		// 1 is the only value returned, so the checks for a status above 2 after zp in
		// toNetWidgetDesc and ago pass through.
		return 1;
	}

	static string propertyValue(obvafen.PD_WidgetMgr.WidgetProperty[] propertyList, string name)
	{
		// The first match wins. == compares ordinally and is case-sensitive, and the spare
		// trailing slot from zp has a null name, so it never matches a non-null name such as Name.
		foreach (obvafen.PD_WidgetMgr.WidgetProperty prop in propertyList)
		{
			if (prop.name == name)
			{
				return prop.value;
			}
		}
		return null;
	}

	/// <summary>
	/// A native form keeps the address of its form entry (br) as two 32-bit halves at 16 and 20.
	/// </summary>
	public unsafe static br* aaq(int low, int high)
	{
		// low is widened through uint, so it is not sign-extended. Low -1 with high 1 gives
		// 0x1FFFFFFFF, low 16 with high 0 gives 16, and both zero give a null pointer.
		return (br*)(((long)high << 32) | (uint)low);
	}

	/// <summary>
	/// Creates the description's form: a pd_wformx in run mode (unless runMode is 0) with the
	/// description's property list, its widgets and its handlers. A widget description holds its type name at 48
	/// and, at 8, its property list, whose "Name" names it. The native form takes the form's name at 4
	/// and its form entry at 16, and its address goes into the description's form slot at 8.
	/// </summary>
	public unsafe static int ago(PD_WinFormDesc* self, int runMode)
	{
		PD_setUserError(0);
		obvafen.PD_WidgetMgr.WidgetProperty[] props = null;
		// The description's property list at 40 becomes the form's list; props is reused below for
		// each widget in turn.
		int result = zp(ref props, (at*)((nint)self + 40));
		if (result > 2)
		{
			return result;
		}
		pd_wformx form = new pd_wformx();
		// runMode 0 turns edit mode on; any other value, such as the 1 passed by getForm and
		// showForm, leaves edit mode off.
		form.setEditMode(runMode == 0);
		form.setPropertyList(ref props);
		// With no Name property formName is null, and the fixed statement below then yields a null
		// pointer for setFormName and bqf.
		string formName = propertyValue(props, "Name");
		bf* widgets = (bf*)((nint)self + 80);
		// The count word at 4 of the widget list is read again on each pass; arr then gives the
		// widget description at i.
		for (uint i = 0; i < (uint)(*(int*)((nint)widgets + 4)); i++)
		{
			PD_WidgetDesc* widget = arr(widgets, i);
			result = zp(ref props, (at*)((nint)widget + 8));
			if (result > 2)
			{
				return result;
			}
			string name = propertyValue(props, "Name");
			// The widget is added with an empty first argument, its type name and its Name, then
			// looked up by that name; its property list is applied only when the lookup finds a
			// control.
			form.addWidget("", new string(bqo((PD_StringW*)((nint)widget + 48))), name);
			Control control = obvafen.PD_WidgetTools.nameToWidget(name, form, form);
			if (control != null)
			{
				form.setWidgetPropertyList(control, ref props);
			}
		}
		// Each handler slot from 128 to 168 is passed to the new form, so handlers set on the
		// description before the form existed reach it here.
		form.setWinFormCmdHandler(*(PD_WinFormCmdHandler**)((nint)self + 128));
		form.setWinEvtHandler(*(PD_WinEvtHandler**)((nint)self + 136));
		form.setWinEvtCallback(*(PD_WinEvtCallback**)((nint)self + 144));
		form.setWinClosingHandler(*(PD_WinClosingHandler**)((nint)self + 152));
		form.setWinClosedHandler(*(PD_WinClosedHandler**)((nint)self + 160));
		form.setWinWidgetNameChangedHandler(*(PD_WinWidgetNameChangedHandler**)((nint)self + 168));
		// The 8-byte form entry gets a fresh GCHandle from construct and then targets the new form
		// through assign.
		br* entry = construct((br*)Marshal.AllocHGlobal(8));
		assign(entry, form);
		// The native form is 24 bytes: its name as a wide string at 4 and the entry address at 16.
		PD_WForm* wform = (PD_WForm*)Marshal.AllocHGlobal(24);
		// fixed pins the name's characters only for the block, so setFormName and bqf both receive
		// them while they cannot move.
		fixed (char* name = formName)
		{
			form.setFormName(name);
			bqf((PD_StringW*)((nint)wform + 4), name);
		}
		*(long*)((nint)wform + 16) = (long)entry;
		*(nint*)((nint)self + 8) = (nint)wform;
		// The entry address was written as one 8-byte value at 16, filling both halves that aaq
		// later joins, low at 16 and high at 20 on little-endian Windows. The form slot at 8 was
		// the last write, so an early return above leaves it at 0 and isFormCreated and the window
		// calls still see no form.
		return 1;
	}

	/// <summary>
	/// Closes the description's form and frees its native form and form entry; 1 also when it has no
	/// form.
	/// </summary>
	public unsafe static int afk(PD_WinFormDesc* self)
	{
		PD_setUserError(0);
		// A zero slot means there is nothing to free, and the call reports 1.
		nint form = *(nint*)((nint)self + 8);
		if (form == 0)
		{
			return 1;
		}
		// The entry address lives inside the native form, so it must be read before the form's
		// memory is freed.
		br* entry = aaq(*(int*)(form + 16), *(int*)(form + 20));
		// The target may be null, as for an entry that was never assigned, hence the
		// null-conditional Dispose.
		getWinForm(entry)?.Dispose();
		((GCHandle)new IntPtr(*(int*)entry)).Free();
		// The handle is freed before the block that holds its value, then the native form itself
		// is freed, and the slot is cleared last so the description no longer holds the freed
		// address.
		Marshal.FreeHGlobal((IntPtr)entry);
		Marshal.FreeHGlobal(form);
		*(nint*)((nint)self + 8) = 0;
		return 1;
	}

	/// <summary>
	/// The managed form of a native form, found as getWinFormIntPtr finds it; null when aaq finds
	/// none. The form calls below return 0 then, like the descriptor calls without a live form.
	/// </summary>
	unsafe static pd_wformx winFormOf(nint form)
	{
		br* ptr = aaq(*(int*)(form + 16), *(int*)(form + 20));
		return (ptr == null) ? null : getWinForm(ptr);
	}

	public unsafe static int acu(nint form, PD_WinFormCmdHandler* obj)
	{
		pd_wformx f = winFormOf(form);
		// Passes back the form's own setter result, or 0 when no managed form is found; acv
		// through acz below do the same for the other handler kinds.
		return (f == null) ? 0 : f.setWinFormCmdHandler(obj);
	}

	public unsafe static int acv(nint form, PD_WinEvtHandler* obj)
	{
		pd_wformx f = winFormOf(form);
		return (f == null) ? 0 : f.setWinEvtHandler(obj);
	}

	public unsafe static int acw(nint form, PD_WinEvtCallback* obj)
	{
		pd_wformx f = winFormOf(form);
		return (f == null) ? 0 : f.setWinEvtCallback(obj);
	}

	public unsafe static int acx(nint form, PD_WinClosingHandler* obj)
	{
		pd_wformx f = winFormOf(form);
		return (f == null) ? 0 : f.setWinClosingHandler(obj);
	}

	public unsafe static int acy(nint form, PD_WinClosedHandler* obj)
	{
		pd_wformx f = winFormOf(form);
		return (f == null) ? 0 : f.setWinClosedHandler(obj);
	}

	public unsafe static int acz(nint form, PD_WinWidgetNameChangedHandler* obj)
	{
		pd_wformx f = winFormOf(form);
		return (f == null) ? 0 : f.setWinWidgetNameChangedHandler(obj);
	}

	public unsafe static int ada(nint form, char* eventID, char* formName, char* objName, char* selection, int mouseX, int mouseY, int mouseWheel, int keyID, byte shift, byte ctrl, byte alt, char* auxData1, char* auxData2)
	{
		pd_wformx f = winFormOf(form);
		if (f == null)
		{
			return 0;
		}
		// Each char* becomes a managed string, an empty one for a null pointer, and the three key
		// bytes become bools by comparison with 0.
		f.handleEvent(new string(eventID), new string(formName), new string(objName), new string(selection), mouseX, mouseY, mouseWheel, keyID, shift != 0, ctrl != 0, alt != 0, new string(auxData1), new string(auxData2));
		return 1;
	}

	public unsafe static int adb(nint form)
	{
		pd_wformx f = winFormOf(form);
		if (f == null)
		{
			return 0;
		}
		// Update makes the form redraw its invalidated regions at once.
		f.Update();
		return 1;
	}

	public unsafe static int adc(nint form, char* compName, char* evtTypeName, char* widgetName, char* widgetNameScope, byte consume)
	{
		pd_wformx f = winFormOf(form);
		if (f == null)
		{
			return 0;
		}
		// consume arrives as a byte and goes on as consume != 0; the add reports nothing back, so
		// the result is 1 once the form exists.
		f.addEventCallback(new string(compName), new string(evtTypeName), new string(widgetName), new string(widgetNameScope), consume != 0);
		return 1;
	}

	public unsafe static int ade(nint form, char* compName, char* evtTypeName, char* widgetName, char* widgetNameScope, byte consume)
	{
		pd_wformx f = winFormOf(form);
		if (f == null)
		{
			return 0;
		}
		// The bool from removeEventCallback becomes 1 or 0.
		return f.removeEventCallback(new string(compName), new string(evtTypeName), new string(widgetName), new string(widgetNameScope), consume != 0) ? 1 : 0;
	}

	/// <summary>
	/// Points the native form at the managed form whose GCHandle pd_wformx.getWinFormIntPtr gave.
	/// </summary>
	public unsafe static int ads(nint form, void* formIntPtr)
	{
		br* ptr = aaq(*(int*)(form + 16), *(int*)(form + 20));
		if (ptr == null)
		{
			return 0;
		}
		// GCHandle.FromIntPtr turns the caller's pointer back into a handle. Its target, cast to
		// pd_wformx, becomes the target of the entry's own handle, so both handles then share one
		// form.
		assign(ptr, (pd_wformx)GCHandle.FromIntPtr((IntPtr)formIntPtr).Target);
		return 1;
	}

	public unsafe static int adt(nint form)
	{
		pd_wformx f = winFormOf(form);
		if (f == null)
		{
			return 0;
		}
		// Show returns at once and leaves the form modeless, unlike adu.
		f.Show();
		return 1;
	}

	public unsafe static int adu(nint form)
	{
		pd_wformx f = winFormOf(form);
		if (f == null)
		{
			return 0;
		}
		// ShowDialog's DialogResult is dropped; the wrapper reports 1 once the dialog closes.
		f.ShowDialog();
		return 1;
	}

	public unsafe static int adw(nint form)
	{
		pd_wformx f = winFormOf(form);
		if (f == null)
		{
			return 0;
		}
		// Hide leaves the form and its handles allocated; only afk frees them.
		f.Hide();
		return 1;
	}

	/// <summary>
	/// Fits the form into the rectangle from (x1, y1) to (x2, y2), kept margin pixels inside it.
	/// </summary>
	public unsafe static int adx(nint form, int x1, int y1, int x2, int y2, int margin)
	{
		pd_wformx f = winFormOf(form);
		if (f == null)
		{
			return 0;
		}
		// Rectangle.FromLTRB takes the right and bottom edges. x1 0, y1 0, x2 800, y2 600 and
		// margin 10 give left 10, top 10, right 790 and bottom 590, a 780 by 580 form.
		f.Bounds = Rectangle.FromLTRB(x1 + margin, y1 + margin, x2 - margin, y2 - margin);
		return 1;
	}

	public unsafe static int ady(nint form)
	{
		// ady, adz and aea differ only in the FormWindowState they hand to setWindowState.
		return setWindowState(form, FormWindowState.Minimized);
	}

	public unsafe static int adz(nint form)
	{
		return setWindowState(form, FormWindowState.Maximized);
	}

	public unsafe static int aea(nint form)
	{
		return setWindowState(form, FormWindowState.Normal);
	}

	unsafe static int setWindowState(nint form, FormWindowState state)
	{
		pd_wformx f = winFormOf(form);
		if (f == null)
		{
			return 0;
		}
		// The new state is set on the form, and the result is 1 once a managed form is found.
		f.WindowState = state;
		return 1;
	}

	public unsafe static int aeb(nint form)
	{
		pd_wformx f = winFormOf(form);
		if (f == null)
		{
			return 0;
		}
		// Activate brings the form to the front and gives it focus.
		f.Activate();
		return 1;
	}

	public unsafe static int aec(nint form)
	{
		pd_wformx f = winFormOf(form);
		if (f == null)
		{
			return 0;
		}
		// Refresh invalidates the form and its child controls and redraws them at once.
		f.Refresh();
		return 1;
	}
}
