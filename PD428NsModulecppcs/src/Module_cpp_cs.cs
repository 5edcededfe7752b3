/*
 * Declares the native entry points this module uses and adds small managed helpers that work on
 * native structs through raw pointers and fixed byte offsets. The helpers copy or compare fields,
 * zero or reset records and their flag bytes, test and clear a one-shot flag, store an index
 * together with a 32-bit address, and tear down a component by calling a native step for the
 * component and then one for each port embedded in it. Module start-up enters the component in a
 * dictionary under the module-level name wy and then runs a second native step. Shutdown removes
 * the entry under the name aui returns, which is wy again. Nearly every helper first clears the
 * user error with PD_setUserError(0), and each one reads and writes through its pointers directly,
 * so callers must pass records laid out as the offsets assume.
 */
namespace PD428Ns.Module_cpp_cs
{
	using System.Runtime.CompilerServices;
	using System.Security;

	internal partial class Module
	{
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void delete(void* p0);

		/// <summary>
		/// Takes a PD_Memory pointer and an unsigned 32-bit value and hands back a PD_Memory
		/// pointer; acu is the caller in this class.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_Memory* bxg(PD_Memory* p0, uint p1);

		/// <summary>
		/// Of the two bxh overloads, this one takes a zero-terminated 8-bit character pointer as
		/// its second argument; the other takes a second PD_String object instead.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_String* bxh(PD_String* p0, sbyte* p1);

		/// <summary>
		/// UTF-16 counterpart of the narrow bxh overload: char is 16 bits in C#, so the second
		/// argument points at wide characters. acy calls this overload with a null pointer.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_StringW* bxi(PD_StringW* p0, char* p1);

		/// <summary>
		/// The int and the byte after the PD_Var pointer are passed on as given, with no range
		/// check on this side; acz supplies 1 for both.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_Var* bxj(PD_Var* p0, int p1, byte p2);

		/// <summary>
		/// Same shape as bxj with one more unsigned 32-bit value placed before the int and the
		/// byte; adk supplies 0, 1 and 1.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_VarArr* bxk(PD_VarArr* p0, uint p1, int p2, byte p3);

		/// <summary>
		/// aeb is the caller in this class, and it passes a PD_SCPBitmapEntry pointer cast to
		/// PD_StringW*.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bxl(PD_StringW* p0);

		/// <summary>
		/// Second bxi overload: both arguments are PD_StringW objects, rather than one object and a
		/// raw UTF-16 pointer.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_StringW* bxi(PD_StringW* p0, PD_StringW* p1);

		/// <summary>
		/// bxm and bxn each come in two shapes: a count-and-flag form like this one, and a
		/// two-pointer form taking a second object of the same type. aem and aev use only the
		/// count-and-flag form, always with 0 and 0.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern aj* bxm(aj* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern ap* bxn(ap* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern ap* bxn(ap* p0, ap* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern aj* bxm(aj* p0, aj* p1);

		/// <summary>
		/// adt calls this with 0 and 0. The same record type also appears as the last argument of
		/// cbn.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern ad* axp(ad* p0, uint p1, byte p2);

		/// <summary>
		/// Two-PD_String overload of bxh; acx uses the narrow-pointer overload instead.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_String* bxh(PD_String* p0, PD_String* p1);

		/// <summary>
		/// Two-pointer calls like this one take two objects of the same type and return a pointer
		/// of that type. This is the same shape as managed helpers such as ahc, whose returned
		/// pointer allows chaining.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_Version* bxo(PD_Version* p0, PD_Version* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_Persistable* bxp(PD_Persistable* p0, PD_Persistable* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bxq(PD_SCPEntry* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bxr(void* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bxs(PD_Var* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_Var* bxt(PD_Var* p0, PD_Var* p1);

		/// <summary>
		/// Nearly every managed helper calls this with 0 before doing its work. The user error seen
		/// after a helper returns therefore comes only from that helper's own native calls, if it
		/// makes any.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public static extern void PD_setUserError(int p0);

		/// <summary>
		/// bxu, bxv and bxw each take one port pointer. The teardown helpers ahf, ahg, aim, ain and
		/// aio call them on ports embedded inside a component, always in the order bxw, bxv, bxu.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bxu(PD_DataPort* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bxv(PD_ProcessPort* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bxw(PD_PubObjPort* p0);

		/// <summary>
		/// bxx, bxy, bxz and bya each take one component pointer, each of a different component
		/// type. Every teardown helper calls the one matching its own type before it touches any
		/// port.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bxx(PD_Component* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bxy(PD_ProcessComponent* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bxz(PD_DataComponent* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bya(PD_PubObjComponent* p0);

		/// <summary>
		/// byb and byc have the pointer, count and flag shape; ajc and ajl call them with 0 and 0.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern ct* byb(ct* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern cz* byc(cz* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void byd(PD_CompEntry* p0);

		/// <summary>
		/// Takes the name as UTF-16 plus an entry pointer. aum widens wy before calling and passes
		/// null for the entry, and the int result decides whether start-up stops after its first
		/// step.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int PD_addCompDictionaryEntry(char* p0, PD_CompEntry* p1);

		/// <summary>
		/// bye has three overloads, taking an 8-bit pointer, a UTF-16 pointer or another
		/// PD_StringW. aso uses the PD_StringW form on a string embedded in a PD_WForm.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_StringW* bye(PD_StringW* p0, sbyte* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_StringW* bye(PD_StringW* p0, char* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_String* byf(PD_String* p0, sbyte* p1);

		/// <summary>
		/// The result is a raw byte, not a C# bool, as with the other predicates in this list. The
		/// second byte argument is passed on as given.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte PD_isEmptyStr(sbyte* p0, byte p1);

		/// <summary>
		/// byg has this single-pointer form and a two-pointer form further down; both return a
		/// PD_CompEntry pointer.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_CompEntry* byg(PD_CompEntry* p0);

		/// <summary>
		/// Takes the name as an 8-bit string, while PD_addCompDictionaryEntry takes UTF-16.
		/// PD_closePublicModule passes wy through aui unchanged, and aum widens the same wy first,
		/// so both calls start from one name in two encodings.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int PD_removeCompDictionaryEntry(sbyte* p0);

		/// <summary>
		/// byh has four overloads, whose second argument is a PD_Var, a PD_StringW, a UTF-16
		/// pointer or an int; each returns a PD_Var pointer.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_Var* byh(PD_Var* p0, PD_Var* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_StringW* bye(PD_StringW* p0, PD_StringW* p1);

		/// <summary>
		/// byi and byz both take two PD_SCPBitmapEntry pointers: byi returns a pointer and byz a
		/// byte. The same pointer-and-byte pairing recurs below for data entries, PD_PubArg, both
		/// connection types, the three POP3 record types, PD_CompIcon and PD_CompEntry.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_SCPBitmapEntry* byi(PD_SCPBitmapEntry* p0, PD_SCPBitmapEntry* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_SCPDataEntry* byj(PD_SCPDataEntry* p0, PD_SCPDataEntry* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void byk(PD_SCPDataEntry* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_PubArg* byl(PD_PubArg* p0, PD_PubArg* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bym(PD_PubArg* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_ProcessPortCnx* byn(PD_ProcessPortCnx* p0, PD_ProcessPortCnx* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_NetAppPop3Image* byo(PD_NetAppPop3Image* p0, PD_NetAppPop3Image* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void byp(PD_NetAppPop3Image* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_NetAppPop3Attach* byq(PD_NetAppPop3Attach* p0, PD_NetAppPop3Attach* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void byr(PD_NetAppPop3Attach* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_NetAppPop3Content* bys(PD_NetAppPop3Content* p0, PD_NetAppPop3Content* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_CompIcon* byt(PD_CompIcon* p0, PD_CompIcon* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void byu(PD_CompIcon* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_CompEntry* byv(PD_CompEntry* p0, PD_CompEntry* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_DataPortCnx* byw(PD_DataPortCnx* p0, PD_DataPortCnx* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern sbyte* PD_scpDllCallRetrieveGuidList();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte byx(PD_Var* p0, PD_Var* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int PD_reportStatus(int p0, sbyte* p1, uint p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte byy(PD_StringW* p0, PD_StringW* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte byz(PD_SCPBitmapEntry* p0, PD_SCPBitmapEntry* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_SCPBitmapEntry* aec(PD_SCPBitmapEntry* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte bza(PD_SCPDataEntry* p0, PD_SCPDataEntry* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_SCPDataEntry* aed(PD_SCPDataEntry* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_PubArg* bzb(PD_PubArg* p0, PD_PubArg* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte bzc(PD_PubArg* p0, PD_PubArg* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_PubArg* bzb(PD_PubArg* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte bzd(PD_ProcessPortCnx* p0, PD_ProcessPortCnx* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_ProcessPortCnx* bze(PD_ProcessPortCnx* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte bzf(PD_NetAppPop3Image* p0, PD_NetAppPop3Image* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_NetAppPop3Image* ahi(PD_NetAppPop3Image* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte bzg(PD_NetAppPop3Attach* p0, PD_NetAppPop3Attach* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_NetAppPop3Attach* ahh(PD_NetAppPop3Attach* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte bzh(PD_NetAppPop3Content* p0, PD_NetAppPop3Content* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_NetAppPop3Content* aic(PD_NetAppPop3Content* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_CompIcon* bzi(PD_CompIcon* p0, PD_CompIcon* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte bzj(PD_CompIcon* p0, PD_CompIcon* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_CompIcon* bzi(PD_CompIcon* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_CompEntry* byg(PD_CompEntry* p0, PD_CompEntry* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte bzk(PD_CompEntry* p0, PD_CompEntry* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte bzl(PD_DataPortCnx* p0, PD_DataPortCnx* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_DataPortCnx* bzm(PD_DataPortCnx* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bzn(ah* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bzo(an* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bzp(cr* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bzq(cx* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bzr(PD_WForm* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void bzs(PD_WidgetDesc* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_NetAppPop3* bzt(PD_NetAppPop3* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_ProcessComponent* bzu(PD_ProcessComponent* p0, int p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_PubObjPort* bzv(PD_PubObjPort* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_ProcessPort* bzw(PD_ProcessPort* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_DataPort* bzx(PD_DataPort* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int bzy(PD_NetAppPop3* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int bzz(PD_Component* p0, uint p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void caa(PD_Version* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void cab(PD_Component* p0, PD_Version* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_Version* PD_mostRecentPubDescTableVersion(PD_Version* p0, PD_PubDescTable* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_NetAppPop3* cac(PD_NetAppPop3* p0, PD_NetAppPop3* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_ProcessComponent* cad(PD_ProcessComponent* p0, PD_ProcessComponent* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte cae(PD_NetAppPop3* p0, PD_NetAppPop3* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte caf(PD_ProcessComponent* p0, PD_ProcessComponent* p1);

		/// <summary>
		/// PD_strcmp returns an int, while PD_strsEqual below returns a byte and takes an extra
		/// byte argument. PD_strcmpW is the int-returning compare for UTF-16 pointers.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int PD_strcmp(sbyte* p0, sbyte* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cag(PD_Component* p0, sbyte* p1, void** p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte PD_strsEqual(sbyte* p0, sbyte* p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cah(PD_NetAppPop3* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern sbyte* cai(PD_String* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int caj(PD_ProcessComponent* p0, PD_PublicObjMesg* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_WinUIProperty* cak(PD_WinUIProperty* p0, PD_WinUIProperty* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_WidgetDesc* cal(PD_WidgetDesc* p0, PD_WidgetDesc* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern sbyte* PD_msg(uint p0, uint p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte cam(PD_WinUIProperty* p0, PD_WinUIProperty* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte can(PD_WidgetDesc* p0, PD_WidgetDesc* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void* cao(uint p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_WFormCmdWidgetDesc* cap(PD_WFormCmdWidgetDesc* p0, PD_WFormCmdWidgetDesc* p1);

		/// <summary>
		/// The @ prefix lets the C# keyword new serve as a method name; the call goes to the native
		/// entry point declared under that name.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void* @new(uint p0);

		/// <summary>
		/// Declared in the shape of the C library memmove: destination, source and a byte count,
		/// returning a pointer. The count here is only 32 bits wide.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void* memmove(void* p0, void* p1, uint p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_WidgetDesc* asq(PD_WidgetDesc* p0);

		/// <summary>
		/// cag and caq share one signature: a component, an 8-bit name and a void** slot. The
		/// double pointer lets the native side write a pointer back into the caller's variable.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int caq(PD_Component* p0, sbyte* p1, void** p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int car(PD_ProcessComponent* p0, aw* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cas(PD_ProcessComponent* p0, aw* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cat(PD_ProcessComponent* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cau(PD_ProcessComponent* p0, uint p1, PD_DataPropCtrl* p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte cav(PD_ProcessComponent* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void caw(PD_NetAppPop3* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cax(PD_Component* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cay(PD_Component* p0);

		/// <summary>
		/// Second bxt overload: it takes an 8-bit string and a byte flag instead of another PD_Var.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_Var* bxt(PD_Var* p0, sbyte* p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int caz(PD_DataPort* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern char* cba(PD_Component* p0);

		/// <summary>
		/// The three PD_netListView calls share an untyped first argument. AddItems also takes a
		/// UTF-16 string, DeleteItems takes two ints, and GetNumColumns returns an unsigned value.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int PD_netListViewAddItems(void* p0, char* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_StringW* cbb(PD_StringW* p0, PD_StringW* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_StringW* cbb(PD_StringW* p0, sbyte* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int PD_netListViewDeleteItems(void* p0, int p1, int p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern uint PD_netListViewGetNumColumns(void* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void* cbc(PD_WForm* p0, char* p1);

		/// <summary>
		/// Five UTF-16 strings come first. They are followed by a PD_WForm**, through which the
		/// native side can store a form pointer into the caller's variable, and finally an hf
		/// pointer.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int PD_compToolsGetFormAndVerifyWidget(PD_PublicClass* p0, char* p1, char* p2, char* p3, char* p4, char* p5, PD_WForm** p6, hf* p7);

		/// <summary>
		/// Every PD_NetAppPop3 call declared in this class passes text as UTF-16 pointers or
		/// PD_StringW objects, never as 8-bit pointers.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbd(PD_NetAppPop3* p0, char* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbe(PD_NetAppPop3* p0, char* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbf(PD_NetAppPop3* p0, uint p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbg(PD_NetAppPop3* p0, char* p1, char* p2, byte p3);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbh(PD_NetAppPop3* p0, char* p1, char* p2, byte p3);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbi(PD_NetAppPop3* p0, char* p1, char* p2, byte p3);

		/// <summary>
		/// The three PD_file predicates each take a UTF-16 path and return a byte, not a bool.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte PD_fileIsValidWriteTargetW(char* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbj(PD_NetAppPop3* p0, uint p1, uint p2, char* p3, byte p4, byte p5);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_Var* byh(PD_Var* p0, PD_StringW* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbk(PD_NetAppPop3* p0, uint p1, uint p2, PD_StringW* p3, PD_StringW* p4, PD_StringW* p5);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern uint cbl(PD_NetAppPop3* p0, uint p1);

		/// <summary>
		/// Fourteen arguments: ten UTF-16 strings, byte flags at positions 6, 10 and 13 counting
		/// from 0, and an int at position 9. The order must match the native signature exactly,
		/// since nothing maps the arguments by name.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int PD_netWebSendMail(char* p0, char* p1, char* p2, char* p3, char* p4, char* p5, byte p6, char* p7, char* p8, int p9, byte p10, char* p11, char* p12, byte p13);

		/// <summary>
		/// cbm, cbr and ccf take a PD_PublicClass followed by five, four and three UTF-16 strings
		/// respectively, and each returns an int.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbm(PD_PublicClass* p0, char* p1, char* p2, char* p3, char* p4, char* p5);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte PD_filePathExistsW(char* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbn(char* p0, char* p1, ad* p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbo(PD_NetAppPop3* p0, uint p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern uint cbp(PD_NetAppPop3* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int PD_strcmpW(char* p0, char* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbq(PD_NetAppPop3* p0, char* p1, uint p2, char* p3, byte p4);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbr(PD_PublicClass* p0, char* p1, char* p2, char* p3, char* p4);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte PD_filePathIsDirectoryW(char* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbs(PD_NetAppPop3* p0, char* p1, uint p2, PD_StringW* p3, PD_StringW* p4);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbt(PD_NetAppPop3* p0, char* p1, uint p2, PD_StringW* p3);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbu(PD_Var* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern uint cbv(PD_NetAppPop3* p0, char* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbw(PD_NetAppPop3* p0, char* p1, PD_StringW* p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbx(PD_NetAppPop3* p0, char* p1, PD_StringW* p2);

		/// <summary>
		/// Five PD_StringW objects are passed by pointer. The uint* and int* parameters let the
		/// native side write numbers back into the caller's variables.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cby(PD_NetAppPop3* p0, char* p1, PD_StringW* p2, PD_StringW* p3, PD_StringW* p4, PD_StringW* p5, uint* p6, PD_StringW* p7, int* p8);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cbz(PD_NetAppPop3* p0, char* p1, PD_StringW* p2);

		/// <summary>
		/// Takes a PD_StringW and returns a UTF-16 pointer; cai takes a PD_String and returns an
		/// 8-bit pointer.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern char* cca(PD_StringW* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int ccb(PD_NetAppPop3* p0, char* p1, PD_StringW* p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_Var* byh(PD_Var* p0, char* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int ccc(PD_NetAppPop3* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte ccd(PD_NetAppPop3* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_Var* byh(PD_Var* p0, int p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int cce(PD_NetAppPop3* p0, char* p1, char* p2, char* p3);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte PD_isEmptyStrW(char* p0, byte p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern PD_Var* cck(PD_Var* p0, char* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int ccf(PD_PublicClass* p0, char* p1, char* p2, char* p3);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte ccg(PD_NetAppPop3* p0, char* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern char* cch(PD_Var* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern byte cci(PD_WFormCmdWidgetDesc* p0, PD_WFormCmdWidgetDesc* p1);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern PD_WFormCmdWidgetDesc* ary(PD_WFormCmdWidgetDesc* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int ccj(void* p0, uint p1, void* p2);

		/// <summary>
		/// Each call from awo down to ble takes a record pointer, an unsigned value and a byte, and
		/// returns the same pointer type. A managed helper calls each one with 0 and 0, for example
		/// adj with awo and aot with ble.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern x* awo(x* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern aw* ayq(aw* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern bc* azr(bc* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern bi* bas(bi* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern bo* bbt(bo* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern bu* bcu(bu* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern cb* bdx(cb* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern ch* bey(ch* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern cn* bfz(cn* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern ev* bha(ev* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern fb* bib(fb* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern fh* bjc(fh* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern hf* bkd(hf* p0, uint p1, byte p2);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity, SpecialName]
		public unsafe static extern dz* ble(dz* p0, uint p1, byte p2);

		/// <summary>
		/// aim calls atl on a PD_CompEmailClient before that component's ports are handed to bxw,
		/// bxv and bxu.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern void atl(PD_CompEmailClient* p0);

		/// <summary>
		/// ajm receives the 8-bit list from PD_scpDllCallRetrieveGuidList inside
		/// PD_initPublicModule. ajn takes no argument and is used in the same place by
		/// PD_initPublicModuleX.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public unsafe static extern int ajm(sbyte* p0);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
		public static extern int ajn();

		// Module-level values of the native part: the name the component is entered under in the
		// dictionary, and the three slots that auo hands to the engine.
		public unsafe static extern sbyte* wy { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity] get; }

		/// <summary>
		/// Each of these is an extern property with an unmanaged getter, so every read, including
		/// the three in auo, is a native call rather than a field load.
		/// </summary>
		public static extern int aas { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity] get; }

		public static extern int aaf { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity] get; }

		public static extern int aag { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity] get; }

		/// <summary>
		/// Returns its first argument without reading j or writing anything, so i keeps whatever it
		/// held. acw and afb have the same pass-through body.
		/// </summary>
		public unsafe static PD_PyramidClass* acs(PD_PyramidClass* i, PD_PyramidClass* j)
		{
			return i;
		}

		/// <summary>
		/// Calls bxg with a second argument of 0. The pointer bxg returns is dropped.
		/// </summary>
		public unsafe static void acu(PD_Memory* i)
		{
			Module.bxg(i, 0u);
		}

		/// <summary>
		/// Copies only the fields at offsets 4, 8 and 12. The first 4 bytes of i are left as they
		/// are, so whatever i held there before is kept.
		/// </summary>
		public unsafe static PD_OStream* acv(PD_OStream* i, PD_OStream* j)
		{
			*(sbyte*)((long)i + 4) = *(sbyte*)((long)j + 4);
			*(uint*)((long)i + 8) = *(uint*)((long)j + 8);
			*(uint*)((long)i + 12) = *(uint*)((long)j + 12);
			// Only one byte is copied at offset 4, so bytes 5 to 7 of i are not copied from j
			// either. The same i pointer is returned.
			return i;
		}

		public unsafe static PD_Persistable* acw(PD_Persistable* i, PD_Persistable* j)
		{
			return i;
		}

		/// <summary>
		/// Calls bxh with a null string. The pointer bxh returns is dropped.
		/// </summary>
		public unsafe static void acx(PD_String* i)
		{
			Module.bxh(i, (sbyte*)null);
		}

		/// <summary>
		/// Wide-string twin of acx: the null UTF-16 pointer goes to bxi, and the PD_StringW pointer
		/// bxi returns is not kept.
		/// </summary>
		public unsafe static void acy(PD_StringW* i)
		{
			Module.bxi(i, (char*)null);
		}

		/// <summary>
		/// Calls bxj with arguments 1 and 1. The pointer bxj returns is dropped.
		/// </summary>
		public unsafe static void acz(PD_Var* i)
		{
			Module.bxj(i, 1, 1);
		}

		/// <summary>
		/// Copies only the 32-bit field at offset 4; the first 4 bytes of i are kept. Every helper
		/// of this shape in this class does the same.
		/// </summary>
		public unsafe static s* ada(s* i, s* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static t* adc(t* i, t* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		/// <summary>
		/// Passes 0 for both the count and the flag to awo. adt, aem, aev, afk and the other
		/// single-pointer helpers make the same zero-zero call on their own record types.
		/// </summary>
		public unsafe static void adj(x* i)
		{
			Module.awo(i, 0u, 0);
		}

		/// <summary>
		/// Unlike the zero-zero helpers, this passes a count of 0 and then 1 and 1 to bxk, the same
		/// pair of ones acz gives bxj.
		/// </summary>
		public unsafe static void adk(PD_VarArr* i)
		{
			Module.bxk(i, 0u, 1, 1);
		}

		public unsafe static y* adl(y* i, y* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static z* adn(z* i, z* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void adt(ad* i)
		{
			Module.axp(i, 0u, 0);
		}

		/// <summary>
		/// Zeroes the three 32-bit slots (12 bytes) that auo later fills in.
		/// </summary>
		[SpecialName]
		public unsafe static PD_PubInterface* adu(PD_PubInterface* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			// adu and auo touch the same 12 bytes. A struct run through adu and then auo ends
			// holding aas, aaf and aag at offsets 0, 4 and 8.
			return i;
		}

		public unsafe static void aeb(PD_SCPBitmapEntry* i)
		{
			// The cast reinterprets the entry's address as a PD_StringW, so bxl works on whatever
			// sits at the start of the entry. Moving that field within the entry would change what
			// this call touches.
			Module.bxl((PD_StringW*)i);
		}

		public unsafe static ae* aee(ae* i, ae* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static af* aeg(af* i, af* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void aem(aj* i)
		{
			Module.bxm(i, 0u, 0);
		}

		public unsafe static ak* aen(ak* i, ak* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static al* aep(al* i, al* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void aev(ap* i)
		{
			Module.bxn(i, 0u, 0);
		}

		/// <summary>
		/// Zeroes only the first 32-bit word and returns the same pointer; any bytes past offset 3
		/// keep their previous contents.
		/// </summary>
		[SpecialName]
		public unsafe static PD_SCPEnv* aey(PD_SCPEnv* i)
		{
			*(int*)i = 0;
			return i;
		}

		/// <summary>
		/// The body is empty: no field is read or written and no native call is made.
		/// </summary>
		public unsafe static void aez(PD_SCPEnv* i)
		{
		}

		public unsafe static PD_Port* afb(PD_Port* i, PD_Port* j)
		{
			return i;
		}

		public unsafe static aq* afc(aq* i, aq* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static ar* afe(ar* i, ar* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void afk(aw* i)
		{
			Module.ayq(i, 0u, 0);
		}

		public unsafe static ax* afl(ax* i, ax* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static ay* afn(ay* i, ay* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void aft(bc* i)
		{
			Module.azr(i, 0u, 0);
		}

		public unsafe static bd* afu(bd* i, bd* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static be* afw(be* i, be* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void agc(bi* i)
		{
			Module.bas(i, 0u, 0);
		}

		public unsafe static bj* agf(bj* i, bj* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static bk* agh(bk* i, bk* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void agn(bo* i)
		{
			Module.bbt(i, 0u, 0);
		}

		public unsafe static bp* ago(bp* i, bp* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static bq* agq(bq* i, bq* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void agw(bu* i)
		{
			Module.bcu(i, 0u, 0);
		}

		/// <summary>
		/// Copies the two 32-bit fields at offsets 0 and 4 from entry into i, then returns i so
		/// calls can be chained. The pointer check makes self-assignment a no-op.
		/// </summary>
		public unsafe static PD_FileBinrecTblEntry* ahc(PD_FileBinrecTblEntry* i, PD_FileBinrecTblEntry* entry)
		{
			// Cleared before the copy. The copy writes only two words and calls nothing else, so
			// the error stays 0 through the rest of the method.
			Module.PD_setUserError(0);
			if (i != entry)
			{
				*(int*)i = *(int*)entry;
				*(uint*)((long)i + 4) = *(uint*)((long)entry + 4);
			}
			// Example: with entry holding 7 and 9, i holds 7 and 9 in its first two words
			// afterwards and i itself is returned. ahc(a, ahc(b, c)) therefore copies c's two
			// words into both b and a.
			return i;
		}

		/// <summary>
		/// Equality test. The same pointer always counts as equal. Otherwise the result is 1 only
		/// when both 32-bit fields, at offsets 0 and 4, match.
		/// </summary>
		public unsafe static byte ahd(PD_FileBinrecTblEntry* i, PD_FileBinrecTblEntry* entry)
		{
			Module.PD_setUserError(0);
			if (i != entry)
			{
				// Example: i holding 3 and 5 against entry holding 3 and 6 gives 0, because the
				// second words differ; 3 and 5 against 3 and 5 gives 1.
				return (byte)((*(int*)i != *(int*)entry || *(uint*)((long)i + 4) != *(uint*)((long)entry + 4)) ? 0 : 1);
			}
			// Reached only when both arguments are the same pointer, so no field is read on this
			// path.
			return 1;
		}

		/// <summary>
		/// Teardown of the component itself runs first. Then the ports embedded in it are torn down
		/// at offsets 684, 312 and 100, from the highest offset down, so they are released in the
		/// reverse of their layout order.
		/// </summary>
		public unsafe static void ahf(PD_Component* i)
		{
			// bxx gets the component pointer itself. The port calls get interior pointers made by
			// adding byte offsets to it, so the whole component must stay allocated until bxu
			// returns.
			Module.bxx(i);
			// Gaps between ports: 684 minus 312 is 372 bytes, and 312 minus 100 is 212. ahg, aim,
			// ain and aio keep the same 372 and 212 byte gaps and only shift the base.
			Module.bxw((PD_PubObjPort*)((long)i + 684));
			Module.bxv((PD_ProcessPort*)((long)i + 312));
			Module.bxu((PD_DataPort*)((long)i + 100));
		}

		/// <summary>
		/// Same teardown order as ahf. Every port offset is 16 bytes larger than in ahf (700, 328,
		/// 116), so the fields in front of the ports take 16 bytes more here. These offsets must
		/// track the native layout.
		/// </summary>
		public unsafe static void ahg(PD_ProcessComponent* i)
		{
			// bxy takes the place of bxx here, and the port calls follow in the same bxw, bxv, bxu
			// order.
			Module.bxy(i);
			Module.bxw((PD_PubObjPort*)((long)i + 700));
			Module.bxv((PD_ProcessPort*)((long)i + 328));
			Module.bxu((PD_DataPort*)((long)i + 116));
		}

		public unsafe static bv* ahj(bv* i, bv* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static bw* ahl(bw* i, bw* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void ahr(cb* i)
		{
			Module.bdx(i, 0u, 0);
		}

		public unsafe static cc* ahs(cc* i, cc* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static cd* ahu(cd* i, cd* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void aia(ch* i)
		{
			Module.bey(i, 0u, 0);
		}

		public unsafe static ci* aid(ci* i, ci* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static cj* aif(cj* i, cj* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void ail(cn* i)
		{
			Module.bfz(i, 0u, 0);
		}

		/// <summary>
		/// Teardown for PD_CompEmailClient. Its port offsets (756, 384, 172) are 72 bytes past
		/// those in ahf, and the ports are released from the highest offset down.
		/// </summary>
		public unsafe static void aim(PD_CompEmailClient* i)
		{
			// atl takes the place of bxx. The 72-byte shift applies to all three ports alike, so
			// the gaps between them match ahf.
			Module.atl(i);
			Module.bxw((PD_PubObjPort*)((long)i + 756));
			Module.bxv((PD_ProcessPort*)((long)i + 384));
			Module.bxu((PD_DataPort*)((long)i + 172));
		}

		/// <summary>
		/// The ports sit at the same offsets (692, 320, 108) here as in aio; only the first
		/// teardown call differs.
		/// </summary>
		public unsafe static void ain(PD_DataComponent* i)
		{
			// These offsets are each 8 bytes past those in ahf: 692 against 684, 320 against 312,
			// and 108 against 100.
			Module.bxz(i);
			Module.bxw((PD_PubObjPort*)((long)i + 692));
			Module.bxv((PD_ProcessPort*)((long)i + 320));
			Module.bxu((PD_DataPort*)((long)i + 108));
		}

		public unsafe static void aio(PD_PubObjComponent* i)
		{
			// bya takes the place of bxz; the port calls are the same as in ain, offsets included.
			Module.bya(i);
			Module.bxw((PD_PubObjPort*)((long)i + 692));
			Module.bxv((PD_ProcessPort*)((long)i + 320));
			Module.bxu((PD_DataPort*)((long)i + 108));
		}

		public unsafe static co* aiu(co* i, co* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static cp* aiw(cp* i, cp* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void ajc(ct* i)
		{
			Module.byb(i, 0u, 0);
		}

		public unsafe static cu* ajd(cu* i, cu* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static cv* ajf(cv* i, cv* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void ajl(cz* i)
		{
			Module.byc(i, 0u, 0);
		}

		/// <summary>
		/// Always clears the user error and returns 0.
		/// </summary>
		public static uint PD_getPMF()
		{
			Module.PD_setUserError(0);
			// The result is the constant 0 whatever state the module is in; the only side effect
			// is the cleared user error.
			return 0u;
		}

		/// <summary>
		/// Enters the component in the engine's dictionary under the module-level name wy, the name
		/// that PD_closePublicModule removes through aui.
		/// </summary>
		public unsafe static int aum()
		{
			// Cleared before the name is built, so no earlier user error carries over into the
			// add.
			Module.PD_setUserError(0);
			// new string(sbyte*) decodes wy up to its zero terminator into a managed string. fixed
			// then pins that string and yields a pointer to its first UTF-16 character, which
			// stays valid only inside the block.
			fixed (char* name = new string(Module.wy))
			{
				// The entry argument is null, so only the name is supplied. The native int result
				// is returned unchanged for the start-up code to judge against 2.
				return Module.PD_addCompDictionaryEntry(name, null);
			}
		}

		/// <summary>
		/// Module start-up. Any result above 2 from the first step is passed back unchanged and the
		/// second step is skipped; otherwise the second step's result is used the same way. Results
		/// of 2 or below all become 1, so callers never see 0 or 2 from here.
		/// </summary>
		public unsafe static int PD_initPublicModule()
		{
			// The user error is cleared here, before any native call, so an error code left over
			// from earlier work cannot be mistaken for one raised during start-up.
			Module.PD_setUserError(0);
			Module.PD_setUserError(0);
			// Example: if aum returns 5, the method returns 5 and the second step never runs. If
			// aum returns 2, the second step runs, and an ajm result of 0 then yields 1.
			int status = Module.aum();
			int result;
			// Negative results fall on the same side as 0, 1 and 2, so a native -1 also comes back
			// as 1.
			if (status > 2)
			{
				result = status;
			}
			else
			{
				// The list returned by PD_scpDllCallRetrieveGuidList goes straight to ajm. No null
				// check is made here, so ajm receives the pointer just as it comes back.
				status = Module.ajm(Module.PD_scpDllCallRetrieveGuidList());
				// The same threshold of 2 applies to ajm's result, so both steps are judged by one
				// rule.
				if (status > 2)
				{
					result = status;
				}
				else
				{
					// Reached when both steps return 2 or less. The exact value of either step is
					// not kept past this point.
					result = 1;
				}
			}
			return result;
		}

		/// <summary>
		/// Same flow as PD_initPublicModule, but the second step is ajn, which takes no argument.
		/// Results above 2 are returned as they are; anything else becomes 1.
		/// </summary>
		public static int PD_initPublicModuleX()
		{
			Module.PD_setUserError(0);
			Module.PD_setUserError(0);
			// aum runs first in both start-up entry points, so the add under wy is attempted
			// before ajn runs.
			int status = Module.aum();
			int result;
			if (status > 2)
			{
				result = status;
			}
			else
			{
				// ajn runs only when aum gave 2 or less. For example, aum 1 with ajn 4 gives 4,
				// while aum 1 with ajn 2 gives 1.
				status = Module.ajn();
				if (status > 2)
				{
					result = status;
				}
				else
				{
					result = 1;
				}
			}
			return result;
		}

		/// <summary>
		/// Shutdown removes the dictionary entry whose name aui returns. A result above 2 is passed
		/// back as it is; any other result is reported as 1.
		/// </summary>
		public unsafe static int PD_closePublicModule()
		{
			Module.PD_setUserError(0);
			Module.PD_setUserError(0);
			// aui must return the same name that was used when the entry was added, or the removal
			// will not find the entry.
			int status = Module.PD_removeCompDictionaryEntry(Module.aui());
			int result;
			// Example: a removal result of 3 is returned as 3, while 0, 2 or -1 all come back as
			// 1. This matches the start-up entry points, so callers read all three results with
			// one rule.
			if (status > 2)
			{
				result = status;
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static ea* aol(ea* i, ea* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static eb* aon(eb* i, eb* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void aot(dz* i)
		{
			Module.ble(i, 0u, 0);
		}

		/// <summary>
		/// Reads the 32-bit field at offset 4, the one the copy helpers of this shape transfer.
		/// </summary>
		public unsafe static uint aou(s* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint aov(y* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint aow(ae* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint aox(ak* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint aoy(aq* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint aoz(ax* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint apa(bd* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint apb(bj* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint apc(bp* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint apd(bv* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint ape(cc* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint apf(ci* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint apg(co* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint aph(cu* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint apr(ea* i)
		{
			return *(uint*)((long)i + 4);
		}

		/// <summary>
		/// Like acs, returns i untouched and ignores j. arh, ari, arj, ark and asm below behave the
		/// same way.
		/// </summary>
		public unsafe static PD_WinEvtHandler* arg(PD_WinEvtHandler* i, PD_WinEvtHandler* j)
		{
			return i;
		}

		public unsafe static PD_WinEvtCallback* arh(PD_WinEvtCallback* i, PD_WinEvtCallback* j)
		{
			return i;
		}

		public unsafe static PD_WinClosingHandler* ari(PD_WinClosingHandler* i, PD_WinClosingHandler* j)
		{
			return i;
		}

		public unsafe static PD_WinClosedHandler* arj(PD_WinClosedHandler* i, PD_WinClosedHandler* j)
		{
			return i;
		}

		public unsafe static PD_WinWidgetNameChangedHandler* ark(PD_WinWidgetNameChangedHandler* i, PD_WinWidgetNameChangedHandler* j)
		{
			return i;
		}

		public unsafe static eq* arl(eq* i, eq* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static er* arn(er* i, er* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void arv(ev* i)
		{
			Module.bha(i, 0u, 0);
		}

		public unsafe static ew* arz(ew* i, ew* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static ex* asb(ex* i, ex* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void asi(fb* i)
		{
			Module.bib(i, 0u, 0);
		}

		public unsafe static PD_WinFormCmdHandler* asm(PD_WinFormCmdHandler* i, PD_WinFormCmdHandler* j)
		{
			return i;
		}

		/// <summary>
		/// Copies the wide string at offset 4 through bye, then the 32-bit fields at 16 and 20. The
		/// word at offset 0 is not copied.
		/// </summary>
		public unsafe static PD_WForm* aso(PD_WForm* i, PD_WForm* j)
		{
			// bye gets interior pointers at offset 4, so the string object lives inside the form
			// itself. Because the next copied field starts at 16, that string occupies at most the
			// 12 bytes from offset 4 to 15.
			Module.bye((PD_StringW*)((long)i + 4), (PD_StringW*)((long)j + 4));
			*(uint*)((long)i + 16) = *(uint*)((long)j + 16);
			*(uint*)((long)i + 20) = *(uint*)((long)j + 20);
			return i;
		}

		public unsafe static fc* ass(fc* i, fc* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static fd* asu(fd* i, fd* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void atb(fh* i)
		{
			Module.bjc(i, 0u, 0);
		}

		/// <summary>
		/// Returns the byte flag at offset 112 as it is; no other check is made.
		/// </summary>
		public unsafe static byte ato(PD_CompEmailClient* i)
		{
			Module.PD_setUserError(0);
			// Any nonzero byte comes back as it is, so a result such as 2 is possible; test it
			// against zero rather than against 1.
			return *(byte*)((long)i + 112);
		}

		public unsafe static hh* atv(hh* i, hh* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static hi* atx(hi* i, hi* j)
		{
			*(uint*)((long)i + 4) = *(uint*)((long)j + 4);
			return i;
		}

		public unsafe static void aue(hf* i)
		{
			Module.bkd(i, 0u, 0);
		}

		/// <summary>
		/// Returns the module-level name wy. PD_closePublicModule passes this name to
		/// PD_removeCompDictionaryEntry.
		/// </summary>
		public unsafe static sbyte* aui()
		{
			Module.PD_setUserError(0);
			return Module.wy;
		}

		/// <summary>
		/// Fills the three 32-bit slots of the interface struct from module-level values. It always
		/// reports success (1).
		/// </summary>
		public unsafe static int auo(PD_PubInterface* iStruct)
		{
			Module.PD_setUserError(0);
			*(int*)iStruct = Module.aas;
			*(int*)((long)iStruct + 4) = Module.aaf;
			*(int*)((long)iStruct + 8) = Module.aag;
			// The result does not depend on the values read: 1 is reported whatever the three
			// slots end up holding.
			return 1;
		}

		public unsafe static uint awf(eq* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint awg(ew* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint awh(fc* i)
		{
			return *(uint*)((long)i + 4);
		}

		public unsafe static uint awi(hh* i)
		{
			return *(uint*)((long)i + 4);
		}

		/// <summary>
		/// Returns the byte at offset 28. The same offset is read by every sibling helper of this
		/// shape.
		/// </summary>
		public unsafe static byte awq(x* i)
		{
			Module.PD_setUserError(0);
			return *(byte*)((long)i + 28);
		}

		/// <summary>
		/// Result 1 unless the byte at offset 20 is set. When it is set, the result is 1 only if
		/// the count at offset 12 is 0. For example, flag 1 with count 3 gives 0, and flag 0 with
		/// count 3 gives 1. The same rule is used by the matching helpers below.
		/// </summary>
		public unsafe static byte awy(x* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static byte axr(ad* i)
		{
			Module.PD_setUserError(0);
			// Same byte-28 read as awq. axz below reads offsets 12 and 20 of this record type
			// exactly as awy does.
			return *(byte*)((long)i + 28);
		}

		public unsafe static byte axz(ad* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static byte ays(aw* i)
		{
			Module.PD_setUserError(0);
			return *(byte*)((long)i + 28);
		}

		public unsafe static byte aza(aw* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static byte azt(bc* i)
		{
			Module.PD_setUserError(0);
			return *(byte*)((long)i + 28);
		}

		public unsafe static byte bab(bc* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static byte bau(bi* i)
		{
			Module.PD_setUserError(0);
			return *(byte*)((long)i + 28);
		}

		public unsafe static byte bbc(bi* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static byte bbv(bo* i)
		{
			Module.PD_setUserError(0);
			return *(byte*)((long)i + 28);
		}

		public unsafe static byte bcd(bo* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static byte bcw(bu* i)
		{
			Module.PD_setUserError(0);
			return *(byte*)((long)i + 28);
		}

		public unsafe static byte bdg(bu* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static byte bdz(cb* i)
		{
			Module.PD_setUserError(0);
			return *(byte*)((long)i + 28);
		}

		public unsafe static byte beh(cb* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static byte bfa(ch* i)
		{
			Module.PD_setUserError(0);
			return *(byte*)((long)i + 28);
		}

		public unsafe static byte bfi(ch* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static byte bgb(cn* i)
		{
			Module.PD_setUserError(0);
			return *(byte*)((long)i + 28);
		}

		public unsafe static byte bgj(cn* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static byte bhc(ev* i)
		{
			Module.PD_setUserError(0);
			return *(byte*)((long)i + 28);
		}

		public unsafe static byte bhk(ev* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static byte bid(fb* i)
		{
			Module.PD_setUserError(0);
			return *(byte*)((long)i + 28);
		}

		public unsafe static byte bil(fb* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static byte bje(fh* i)
		{
			Module.PD_setUserError(0);
			return *(byte*)((long)i + 28);
		}

		public unsafe static byte bjm(fh* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static byte bkf(hf* i)
		{
			Module.PD_setUserError(0);
			return *(byte*)((long)i + 28);
		}

		public unsafe static byte bkn(hf* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		public unsafe static byte blg(dz* i)
		{
			Module.PD_setUserError(0);
			return *(byte*)((long)i + 28);
		}

		public unsafe static byte blq(dz* i)
		{
			Module.PD_setUserError(0);
			byte result;
			if (*(sbyte*)((long)i + 20) != 0)
			{
				result = (byte)((*(uint*)((long)i + 12) != 0) ? 0 : 1);
			}
			else
			{
				result = 1;
			}
			return result;
		}

		/// <summary>
		/// Reset: zeroes the 32-bit fields at 8 and 12 and clears both flag bytes at 4 and 5.
		/// Compare bte, which sets the byte at 4 to 1 instead.
		/// </summary>
		public unsafe static int bnv(v* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			// Example: a record holding 8 and 3 at offsets 8 and 12, with 1 in both flag bytes,
			// ends with 0 in all four places. Bytes 0 to 3 and 6 to 7 are not touched.
			return 1;
		}

		/// <summary>
		/// One-shot flag. Returns 0 when the byte at offset 5 is already clear. Otherwise it clears
		/// the byte and returns 1, so a second call in a row returns 0.
		/// </summary>
		public unsafe static int bny(v* i)
		{
			Module.PD_setUserError(0);
			// Only the byte at offset 5 is read or written; the flag at offset 4 and the words at
			// 8 and 12 keep their values. Right after bnv or bte this byte is 0, so the call
			// returns 0.
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// Stores an index and a pointer as two 32-bit words. The pointer is cut down to 32 bits,
		/// so this layout holds only where addresses fit in 32 bits.
		/// </summary>
		public unsafe static void bod(u* j, uint i, PD_Var* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Same reset as bnv on another record type. Every reset helper in this class writes
		/// offsets 4, 5, 8 and 12 in this order and returns 1.
		/// </summary>
		public unsafe static int boe(ab* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			return 1;
		}

		/// <summary>
		/// Same one-shot test as bny. After boe or bti the byte at offset 5 is 0, so this returns 0
		/// until something sets it again.
		/// </summary>
		public unsafe static int boh(ab* i)
		{
			Module.PD_setUserError(0);
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// Same two-word store as bod, here for a PD_StringW address. btj zeroes this record,
		/// including the third word, which bom never writes.
		/// </summary>
		public unsafe static void bom(aa* j, uint i, PD_StringW* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Reset for this record type; btm is the variant that leaves the byte at offset 4 at 1
		/// instead of 0.
		/// </summary>
		public unsafe static int bon(au* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			return 1;
		}

		/// <summary>
		/// After bon or btm the byte at offset 5 is 0, so a call made right after either returns 0.
		/// </summary>
		public unsafe static int boq(au* i)
		{
			Module.PD_setUserError(0);
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// Example: i of 2 writes 2 into the first word and the low 32 bits of the PD_PubArg
		/// address into the second. The third word, which btn zeroes, is left alone.
		/// </summary>
		public unsafe static void bov(at* j, uint i, PD_PubArg* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Reset for this record type, paired with btq, which sets offset 4 to 1 instead of 0.
		/// </summary>
		public unsafe static int bow(ba* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			return 1;
		}

		/// <summary>
		/// Example: with byte 5 at 1 this returns 1 and leaves 0 there, while bytes 4, 8 and 12 are
		/// unchanged.
		/// </summary>
		public unsafe static int boz(ba* i)
		{
			Module.PD_setUserError(0);
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// Stores an index and a dz address; btr is the zero fill for the same record type.
		/// </summary>
		public unsafe static void bpi(az* j, uint i, dz* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Reset for this record type; btx is the variant that ends with 1 at offset 4.
		/// </summary>
		public unsafe static int bpj(bg* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			return 1;
		}

		/// <summary>
		/// Reads and clears only offset 5; the reset by bpj or btx leaves this byte at 0.
		/// </summary>
		public unsafe static int bpm(bg* i)
		{
			Module.PD_setUserError(0);
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// The second word holds the address of the uint, not its value, so a reader that later
		/// follows the stored address sees whatever number is there at that time. bty zeroes this
		/// record.
		/// </summary>
		public unsafe static void bpr(bf* j, uint i, uint* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Reset for this record type; bub is the variant that ends with 1 at offset 4.
		/// </summary>
		public unsafe static int bps(bm* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			return 1;
		}

		/// <summary>
		/// One-shot test on offset 5; it returns 0 right after bps or bub.
		/// </summary>
		public unsafe static int bpv(bm* i)
		{
			Module.PD_setUserError(0);
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// Stores an index and a bu address, the same record type agw passes to bcu; buc zeroes
		/// this record.
		/// </summary>
		public unsafe static void bqe(bl* j, uint i, bu* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Reset for this record type; bui is the variant that ends with 1 at offset 4.
		/// </summary>
		public unsafe static int bqf(bs* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			return 1;
		}

		/// <summary>
		/// One-shot test on offset 5; it returns 0 right after bqf or bui.
		/// </summary>
		public unsafe static int bqi(bs* i)
		{
			Module.PD_setUserError(0);
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// Stores an index and a PD_ProcessPortCnx address; buf zeroes this record.
		/// </summary>
		public unsafe static void bqj(br* j, uint i, PD_ProcessPortCnx* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Reset for this record type; buj is the variant that ends with 1 at offset 4.
		/// </summary>
		public unsafe static int bqk(bz* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			return 1;
		}

		/// <summary>
		/// One-shot test on offset 5; it returns 0 right after bqk or buj.
		/// </summary>
		public unsafe static int bqn(bz* i)
		{
			Module.PD_setUserError(0);
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// Stores an index and a PD_NetAppPop3Image address; buk zeroes this record.
		/// </summary>
		public unsafe static void bqt(bx* j, uint i, PD_NetAppPop3Image* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Reset for this record type; bun is the variant that ends with 1 at offset 4.
		/// </summary>
		public unsafe static int bqu(cf* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			return 1;
		}

		/// <summary>
		/// One-shot test on offset 5; it returns 0 right after bqu or bun.
		/// </summary>
		public unsafe static int bqx(cf* i)
		{
			Module.PD_setUserError(0);
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// Stores an index and a PD_NetAppPop3Attach address; buo zeroes this record.
		/// </summary>
		public unsafe static void brd(ce* j, uint i, PD_NetAppPop3Attach* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Reset for this record type; bur is the variant that ends with 1 at offset 4.
		/// </summary>
		public unsafe static int bre(cl* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			return 1;
		}

		/// <summary>
		/// One-shot test on offset 5; it returns 0 right after bre or bur.
		/// </summary>
		public unsafe static int brh(cl* i)
		{
			Module.PD_setUserError(0);
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// Stores an index and a PD_NetAppPop3Content address; bus zeroes this record.
		/// </summary>
		public unsafe static void brm(ck* j, uint i, PD_NetAppPop3Content* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Reset for this record type; buv is the variant that ends with 1 at offset 4.
		/// </summary>
		public unsafe static int brn(et* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			return 1;
		}

		/// <summary>
		/// One-shot test on offset 5; it returns 0 right after brn or buv.
		/// </summary>
		public unsafe static int brq(et* i)
		{
			Module.PD_setUserError(0);
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// Stores an index and a PD_WinUIProperty address; buw zeroes this record.
		/// </summary>
		public unsafe static void brw(es* j, uint i, PD_WinUIProperty* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Reset for this record type; buz is the variant that ends with 1 at offset 4.
		/// </summary>
		public unsafe static int brx(ez* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			return 1;
		}

		/// <summary>
		/// One-shot test on offset 5; it returns 0 right after brx or buz.
		/// </summary>
		public unsafe static int bsa(ez* i)
		{
			Module.PD_setUserError(0);
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// Stores an index and a PD_WFormCmdWidgetDesc address; bva zeroes this record.
		/// </summary>
		public unsafe static void bsg(ey* j, uint i, PD_WFormCmdWidgetDesc* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Reset for this record type; bvd is the variant that ends with 1 at offset 4.
		/// </summary>
		public unsafe static int bsh(ff* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			return 1;
		}

		/// <summary>
		/// One-shot test on offset 5; it returns 0 right after bsh or bvd.
		/// </summary>
		public unsafe static int bsk(ff* i)
		{
			Module.PD_setUserError(0);
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// Stores an index and a PD_WidgetDesc address; bve zeroes this record.
		/// </summary>
		public unsafe static void bsp(fe* j, uint i, PD_WidgetDesc* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Reset for this record type; bvh is the variant that ends with 1 at offset 4.
		/// </summary>
		public unsafe static int bsq(hk* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			return 1;
		}

		/// <summary>
		/// One-shot test on offset 5; it returns 0 right after bsq or bvh.
		/// </summary>
		public unsafe static int bst(hk* i)
		{
			Module.PD_setUserError(0);
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// The second word holds the address of the int, not the int itself; bvi zeroes this
		/// record.
		/// </summary>
		public unsafe static void bsy(hj* j, uint i, int* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Reset for this record type; bvl is the variant that ends with 1 at offset 4.
		/// </summary>
		public unsafe static int bsz(ed* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 0;
			return 1;
		}

		/// <summary>
		/// One-shot test on offset 5; it returns 0 right after bsz or bvl.
		/// </summary>
		public unsafe static int btc(ed* i)
		{
			Module.PD_setUserError(0);
			if (*(sbyte*)((long)i + 5) == 0)
			{
				return 0;
			}
			*(sbyte*)((long)i + 5) = 0;
			return 1;
		}

		/// <summary>
		/// Stores an index and a PD_DataPortCnx address; btu zeroes this record.
		/// </summary>
		public unsafe static void btd(ec* j, uint i, PD_DataPortCnx* p)
		{
			*(uint*)j = i;
			*(uint*)((long)j + 4) = (uint)p;
		}

		/// <summary>
		/// Like bnv, but it leaves the byte at offset 4 set to 1 rather than 0. Everything else is
		/// reset the same way.
		/// </summary>
		public unsafe static int bte(v* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			// Example: a record with 8 and 3 at offsets 8 and 12 and flags 0 and 1 at offsets 4
			// and 5 ends with 0, 0, 1 at offset 4 and 0 at offset 5. bny then returns 0.
			return 1;
		}

		/// <summary>
		/// Zeroes the 12 bytes of the record that bod fills: the index, the pointer and the word
		/// after them.
		/// </summary>
		[SpecialName]
		public unsafe static u* btf(u* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			// Only bytes 0 to 11 are written, and the same pointer comes back so the call can open
			// a chained expression.
			return i;
		}

		/// <summary>
		/// Same as boe except that offset 4 ends at 1. A following boh still returns 0, because
		/// offset 5 is cleared either way.
		/// </summary>
		public unsafe static int bti(ab* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			return 1;
		}

		/// <summary>
		/// Zero fill for the record bom writes. After btj, bom sets only the first two words, so
		/// the third stays 0.
		/// </summary>
		[SpecialName]
		public unsafe static aa* btj(aa* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			return i;
		}

		/// <summary>
		/// Same as bon except that offset 4 ends at 1; offsets 5, 8 and 12 end at 0 either way.
		/// </summary>
		public unsafe static int btm(au* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			return 1;
		}

		/// <summary>
		/// Zero fill for the record bov writes. After btn, bov leaves the third word at 0.
		/// </summary>
		[SpecialName]
		public unsafe static at* btn(at* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			return i;
		}

		/// <summary>
		/// Same as bow except that offset 4 ends at 1; offsets 5, 8 and 12 end at 0.
		/// </summary>
		public unsafe static int btq(ba* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			return 1;
		}

		/// <summary>
		/// Zero fill for the record bpi writes: the index, the address and the word after them all
		/// become 0.
		/// </summary>
		[SpecialName]
		public unsafe static az* btr(az* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			return i;
		}

		/// <summary>
		/// Zero fill for the record btd writes; btd later sets only the first two of these three
		/// words.
		/// </summary>
		[SpecialName]
		public unsafe static ec* btu(ec* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			return i;
		}

		/// <summary>
		/// Same as bpj except that offset 4 ends at 1; bpm returns 0 right after it.
		/// </summary>
		public unsafe static int btx(bg* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			return 1;
		}

		/// <summary>
		/// Zero fill for the record bpr writes; the stored uint address reads as 0 until bpr runs.
		/// </summary>
		[SpecialName]
		public unsafe static bf* bty(bf* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			return i;
		}

		/// <summary>
		/// Same as bps except that offset 4 ends at 1; bpv returns 0 right after it.
		/// </summary>
		public unsafe static int bub(bm* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			return 1;
		}

		/// <summary>
		/// Zero fill for the record bqe writes; the third word stays 0 after bqe, which writes only
		/// two.
		/// </summary>
		[SpecialName]
		public unsafe static bl* buc(bl* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			return i;
		}

		/// <summary>
		/// Zero fill for the record bqj writes; the address word reads 0 until bqj stores a
		/// connection pointer.
		/// </summary>
		[SpecialName]
		public unsafe static br* buf(br* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			return i;
		}

		/// <summary>
		/// Same as bqf except that offset 4 ends at 1; bqi returns 0 right after it.
		/// </summary>
		public unsafe static int bui(bs* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			return 1;
		}

		/// <summary>
		/// Same as bqk except that offset 4 ends at 1; bqn returns 0 right after it.
		/// </summary>
		public unsafe static int buj(bz* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			return 1;
		}

		/// <summary>
		/// Zero fill for the record bqt writes; bqt later sets the index and the image address.
		/// </summary>
		[SpecialName]
		public unsafe static bx* buk(bx* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			return i;
		}

		/// <summary>
		/// Same as bqu except that offset 4 ends at 1; bqx returns 0 right after it.
		/// </summary>
		public unsafe static int bun(cf* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			return 1;
		}

		/// <summary>
		/// Zero fill for the record brd writes; brd later sets the index and the attachment
		/// address.
		/// </summary>
		[SpecialName]
		public unsafe static ce* buo(ce* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			return i;
		}

		/// <summary>
		/// Same as bre except that offset 4 ends at 1; brh returns 0 right after it.
		/// </summary>
		public unsafe static int bur(cl* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			return 1;
		}

		/// <summary>
		/// Zero fill for the record brm writes; brm later sets the index and the content address.
		/// </summary>
		[SpecialName]
		public unsafe static ck* bus(ck* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			return i;
		}

		/// <summary>
		/// Same as brn except that offset 4 ends at 1; brq returns 0 right after it.
		/// </summary>
		public unsafe static int buv(et* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			return 1;
		}

		/// <summary>
		/// Zero fill for the record brw writes; brw later sets the index and the property address.
		/// </summary>
		[SpecialName]
		public unsafe static es* buw(es* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			return i;
		}

		/// <summary>
		/// Same as brx except that offset 4 ends at 1; bsa returns 0 right after it.
		/// </summary>
		public unsafe static int buz(ez* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			return 1;
		}

		/// <summary>
		/// Zero fill for the record bsg writes; bsg later sets the index and the descriptor
		/// address.
		/// </summary>
		[SpecialName]
		public unsafe static ey* bva(ey* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			return i;
		}

		/// <summary>
		/// Same as bsh except that offset 4 ends at 1; bsk returns 0 right after it.
		/// </summary>
		public unsafe static int bvd(ff* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			return 1;
		}

		/// <summary>
		/// Zero fill for the record bsp writes; bsp later sets the index and the widget descriptor
		/// address.
		/// </summary>
		[SpecialName]
		public unsafe static fe* bve(fe* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			return i;
		}

		/// <summary>
		/// Same as bsq except that offset 4 ends at 1; bst returns 0 right after it.
		/// </summary>
		public unsafe static int bvh(hk* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			return 1;
		}

		/// <summary>
		/// Zero fill for the record bsy writes; bsy later sets the index and the int address.
		/// </summary>
		[SpecialName]
		public unsafe static hj* bvi(hj* i)
		{
			*(int*)i = 0;
			*(int*)((long)i + 4) = 0;
			*(int*)((long)i + 8) = 0;
			return i;
		}

		/// <summary>
		/// Same as bsz except that offset 4 ends at 1; btc returns 0 right after it.
		/// </summary>
		public unsafe static int bvl(ed* i)
		{
			Module.PD_setUserError(0);
			*(uint*)((long)i + 8) = 0u;
			*(uint*)((long)i + 12) = 0u;
			*(sbyte*)((long)i + 5) = 0;
			*(sbyte*)((long)i + 4) = 1;
			return 1;
		}
	}
}
