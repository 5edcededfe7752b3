/*
 * Declares the native entry points the managed side calls directly, and supplies small helpers
 * that build, copy, compare, reset and read native records by writing ints, bytes and pointers at
 * fixed byte offsets. Each extern method is marked MethodImplOptions.Unmanaged with PreserveSig,
 * so a call goes straight into native code and its return value comes back as the native side
 * produced it. SuppressUnmanagedCodeSecurity removes the security stack walk from those calls. The
 * helpers come in families: one zeroes or sets a record, another copies a field from a second
 * record, a third reads that field back, and many first pass 0 to PD_setUserError. All offsets
 * assume the native record layouts with 4-byte ints and 4-byte pointers.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

[SuppressUnmanagedCodeSecurity]
internal partial class Module
{
	/// <summary>
	/// Takes an untyped pointer and returns nothing, so the compiler does not check what kind of
	/// object a caller hands over.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void delete(void* p0);

	/// <summary>
	/// SpecialName flags this and the other marked declarations as methods with a special meaning
	/// to tools, as constructors and operators have; jn calls it with a zero uint and discards the
	/// returned pointer.
	/// </summary>
	[SpecialName]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_Memory* ald(PD_Memory* p0, uint p1);

	/// <summary>
	/// jq calls this with a null narrow pointer and ignores the PD_String* it returns.
	/// </summary>
	[SpecialName]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_String* ale(PD_String* p0, sbyte* p1);

	/// <summary>
	/// Overloaded with a PD_StringW* form further down; a call passing (char*)0, as jr and ot do,
	/// binds to this overload because the cast fixes the argument type.
	/// </summary>
	[SpecialName]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_StringW* alf(PD_StringW* p0, char* p1);

	/// <summary>
	/// ou passes the start of a VP_CTX_MENU_ENTRY_DESC here, treating the record's first bytes as a
	/// PD_StringW.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void alg(PD_StringW* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void alh(void* p0);

	/// <summary>
	/// js calls this with 1 for both the int and the byte argument.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_Var* ali(PD_Var* p0, int p1, byte p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void alj(PD_Var* p0);

	/// <summary>
	/// ke calls this with 0 for the uint, 1 for the int and 1 for the byte.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_VarArr* alk(PD_VarArr* p0, uint p1, int p2, byte p3);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void all(PD_PubArg* p0);

	[SpecialName]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_Var* alm(PD_Var* p0, PD_Var* p1);

	[SpecialName]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_StringW* alf(PD_StringW* p0, PD_StringW* p1);

	/// <summary>
	/// Many helpers below call this with 0 as their first step, before they touch the record they
	/// were given.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void PD_setUserError(int p0);

	/// <summary>
	/// aln, alo and alp each take one embedded member; nk, nl, nm and nn pass them addresses
	/// computed from fixed offsets inside a component.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void aln(PD_DataPort* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void alo(PD_ProcessPort* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void alp(PD_PubObjPort* p0);

	/// <summary>
	/// Each of these four takes a whole component; nk, nl, nm and nn call the matching one before
	/// they handle the embedded members.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void alq(PD_Component* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void alr(PD_DataComponent* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void als(PD_ProcessComponent* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void alu(PD_PubObjComponent* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void alv(PD_CompIcon* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void alw(PD_CompEntry* p0);

	/// <summary>
	/// oq calls this form with two PD_StringW pointers taken from the starts of two
	/// VP_CTX_MENU_ENTRY_DESC records; a char* overload appears further down.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_StringW* alx(PD_StringW* p0, PD_StringW* p1);

	/// <summary>
	/// Returns a byte that os treats as a match when it is nonzero.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe byte aly(PD_StringW* p0, PD_StringW* p1);

	/// <summary>
	/// Standard C duplicate of a narrow string into malloc memory; the copy has to be given back
	/// with free.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe sbyte* strdup(sbyte* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int PD_reportStatus(int p0, sbyte* p1, uint p2);

	/// <summary>
	/// The size is a uint, so a single request is limited to 32 bits of length, in line with the
	/// 4-byte pointer offsets used throughout.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void* malloc(uint p0);

	/// <summary>
	/// Releases memory obtained from malloc, strdup or wcsdup; ow also passes it the buffer that ov
	/// returns.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void free(void* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_String* alz(PD_String* p0, sbyte* p1);

	/// <summary>
	/// Wide-character counterpart of strdup, also released with free.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe char* wcsdup(char* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void __CxxUnregisterExceptionObject(void* p0, int p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int __CxxRegisterExceptionObject(void* p0, void* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int __CxxQueryExceptionSize();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int __CxxDetectRethrow(void* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int __CxxExceptionFilter(void* p0, void* p1, int p2, void* p3);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_StringW* alx(PD_StringW* p0, char* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_initializeAppLayer(void* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_closeAppLayer();

	/// <summary>
	/// Each VP_set...IP setter takes an untyped pointer and returns nothing, so the caller gets no
	/// result showing whether the pointer was accepted.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_setTextBoxIP(void* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_setStatusBarIP(void* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_setAppCallbackObjectIP(void* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_setCompViewerIP(void* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_newProgram();

	/// <summary>
	/// Overloaded: this form takes no arguments, and the next one takes a wide string pointer.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_openProgram();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_openProgram(char* p0);

	/// <summary>
	/// Unlike the no-argument VP_ calls around it, this takes a byte and returns an int status.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_closeProgram(byte p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_saveProgram();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_saveAsProgram();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_drawProgram();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe char* VP_getProgramPath();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte VP_startCompSelectedAlone();

	/// <summary>
	/// Takes a byte and returns an unsigned count, so a result of 0 is the smallest possible value
	/// and no negative error code can come back.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern uint VP_numSelectedComps(byte p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int VP_loadSCP(byte p0, char* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe char* amd(PD_StringW* p0);

	/// <summary>
	/// Takes a wide string, five PD_StringW pointers and an int pointer; amf takes six plain wide
	/// strings and an int by value instead.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int ame(char* p0, PD_StringW* p1, PD_StringW* p2, PD_StringW* p3, PD_StringW* p4, PD_StringW* p5, int* p6);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int VP_addSCPImageToDepository(void* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int amf(char* p0, char* p1, char* p2, char* p3, char* p4, char* p5, int p6);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_runSCPIP();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_createNewProgram();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte VP_programIsRunning();

	/// <summary>
	/// Takes the address of a PD_Component pointer, so the native side can write a component
	/// address back into the caller's variable.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe byte VP_programIsAtBreakpoint(PD_Component** p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte VP_runProgram();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte VP_stepRunProgram();

	/// <summary>
	/// Takes three byte pointers the native side can write through, and returns an int status
	/// separately.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int VP_getSelCompBreakpointStatus(byte* p0, byte* p1, byte* p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_editBreakpoint();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_disableAllBreakpoints();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_deleteAllBreakpoints();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_setBPListViewerIP(void* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_buildEXE();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_getCurrentCompPreWait();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_getCurrentCompPostWait();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte VP_continueProgram();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte VP_continueStepRunProgram();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte VP_terminateProgram();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_hardTerminateProgram();

	/// <summary>
	/// Takes an untyped pointer followed by two ints, three bytes and two more ints, all passed by
	/// value.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_handleCallback(void* p0, int p1, int p2, byte p3, byte p4, byte p5, int p6, int p7);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int VP_getToolTip(void* p0, int p1, int p2, PD_StringW* p3);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte VP_toggleDragRefresh();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte VP_toggleDrawSelectedLinksOnly();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte VP_toggleSmartLink();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_recomputeLinks();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_nestComponents();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_unNestComponents();

	/// <summary>
	/// This count comes back as int, while the index parameters of the accessors that follow are
	/// uint. A count therefore has to be checked for a negative value before it bounds a loop over
	/// uint indices.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_getNumDictCat();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe char* VP_getDictCatName(uint p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int VP_getDictionaryCatIndex(char* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_getNumDictCatComps(uint p0);

	/// <summary>
	/// Takes two uint indices and returns a wide string pointer.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe char* VP_getDictCatCompDesc(uint p0, uint p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int VP_getDictCompDesc(uint p0, uint p1, PD_StringW* p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_getNumDictCompServices(uint p0, uint p1);

	/// <summary>
	/// Takes three uint indices, one more than the two-index accessors around it.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe char* VP_getDictCompServiceName(uint p0, uint p1, uint p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe char* VP_getDictCompServiceDesc(uint p0, uint p1, uint p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe char* VP_getDictCompHelpText(uint p0, uint p1);

	/// <summary>
	/// Unlike its neighbours, this returns a narrow sbyte* string instead of a wide char* one.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe sbyte* VP_getDictCompSCPGuid(uint p0, uint p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int ami(uint p0, uint p1, PD_StringW* p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_addComponent(uint p0, uint p1, int p2, int p3);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern int VP_getMaxNestingLevel();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_setNestingLevel(uint p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_incrementNestLevel();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_decrementNestLevel();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe byte PD_isEmptyStrW(char* p0, byte p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int VP_getSelectedCompPath(PD_StringW* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_activateZoom(byte p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_activatePan(byte p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte VP_keyIsDown(int p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_writeToConsole(char* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_appendToConsole(char* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe char* VP_getAboutMessage();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_selectComponent(byte p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_selectComponent(char* p0, byte p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_frameAllComponents();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_frameSelectedComponents();

	/// <summary>
	/// Takes two uint indices, a PD_StringW pointer and a void** through which the native side can
	/// write back an untyped pointer.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int VP_getComponentSmallIcon(uint p0, uint p1, PD_StringW* p2, void** p3);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_showHelp(char* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_showHelpIndex(char* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_initializeHelp();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_terminateHelp();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_setApplicationStartupPath(char* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte VP_programIsModified();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_editProgramComment();

	/// <summary>
	/// amj and amk take a PD_String, the narrow string type, unlike the PD_StringW calls elsewhere.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void amj(PD_String* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe sbyte* amk(PD_String* p0);

	/// <summary>
	/// These four VP_editComp calls take narrow sbyte* strings, while most other VP_ calls that
	/// take text use wide char*.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int VP_editCompDataPorts(sbyte* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int VP_editCompProcPorts(sbyte* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int VP_editCompProperties(sbyte* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int VP_editCompComment(sbyte* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte VP_doShowProgCommentOnLoad();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern byte VP_toggleShowProgCommentOnLoad();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe char* VP_getStartDir();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_setStartDir(char* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe char* VP_getCommandLineArgs();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_setCommandLineArgs(char* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_searchDataPortText(void* p0, char* p1, byte p2, byte p3);

	/// <summary>
	/// Takes three wide strings, an int and a byte, and returns a byte result.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe byte VP_replaceDataPortText(char* p0, int p1, char* p2, char* p3, byte p4);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe byte VP_replaceDataPortAllText(char* p0, char* p1, byte p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_openDataPortEditor(char* p0, int p1, byte p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_printProgram(void* p0, byte p1, byte p2, int p3, int p4, int p5, int p6);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_printProgramToFile(void* p0, byte p1, char* p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_editCmdStack();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_editCurCompArgs();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void VP_compViewerUpdate();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void VP_getDefaultPrinterName(PD_String* p0);

	/// <summary>
	/// aml through amq each take two pointers of one type and return that type, the same shape as
	/// the managed copy helpers below such as jo and nh.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_Var* aml(PD_Var* p0, PD_Var* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_PubArg* amm(PD_PubArg* p0, PD_PubArg* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_ProcessPortCnx* amn(PD_ProcessPortCnx* p0, PD_ProcessPortCnx* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_CompIcon* amo(PD_CompIcon* p0, PD_CompIcon* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_CompEntry* amp(PD_CompEntry* p0, PD_CompEntry* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_DataPortCnx* amq(PD_DataPortCnx* p0, PD_DataPortCnx* p1);

	/// <summary>
	/// amr, amt, amu, amw, amy and amz each take two pointers of one type and return a byte, the
	/// same shape as ni and os below.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe byte amr(PD_Var* p0, PD_Var* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe sbyte* PD_msg(uint p0, uint p1);

	/// <summary>
	/// Overloaded with a one-argument form further down; amv and amx also come in one-argument and
	/// two-argument pairs.
	/// </summary>
	[SpecialName]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_PubArg* ams(PD_PubArg* p0, PD_PubArg* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe byte amt(PD_PubArg* p0, PD_PubArg* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe byte amu(PD_ProcessPortCnx* p0, PD_ProcessPortCnx* p1);

	[SpecialName]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_CompIcon* amv(PD_CompIcon* p0, PD_CompIcon* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe byte amw(PD_CompIcon* p0, PD_CompIcon* p1);

	[SpecialName]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_CompEntry* amx(PD_CompEntry* p0, PD_CompEntry* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe byte amy(PD_CompEntry* p0, PD_CompEntry* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe byte amz(PD_DataPortCnx* p0, PD_DataPortCnx* p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void* ana(uint p0);

	/// <summary>
	/// The @ prefix is needed because new is a C# keyword; like malloc and ana, it takes a uint
	/// size and returns an untyped pointer.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void* @new(uint p0);

	/// <summary>
	/// Standard C copy that stays correct when the source and destination ranges overlap; the
	/// length is a uint byte count.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void* memmove(void* p0, void* p1, uint p2);

	[SpecialName]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_PubArg* ams(PD_PubArg* p0);

	[SpecialName]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_DataPortCnx* anb(PD_DataPortCnx* p0);

	[SpecialName]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_ProcessPortCnx* anc(PD_ProcessPortCnx* p0);

	[SpecialName]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_CompIcon* amv(PD_CompIcon* p0);

	[SpecialName]
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe PD_CompEntry* amx(PD_CompEntry* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void ogl_open(void* p0);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void ogl_close();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void* ogl_getHWND();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe void* ogl_getDC();

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void ogl_renderScene();

	/// <summary>
	/// Takes two ints by value and returns nothing.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern void ogl_resize(int p0, int p1);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe int ane(void* p0, uint p1, void* p2);

	/// <summary>
	/// tl, um, vn, wo, xp, yq, zr, aau and acw share one shape: a record pointer, a uint and an
	/// int, returning the same pointer type. abv differs only in taking a byte as its last
	/// argument.
	/// </summary>
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe ab* tl(ab* p0, uint p1, int p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe ah* um(ah* p0, uint p1, int p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe an* vn(an* p0, uint p1, int p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe au* wo(au* p0, uint p1, int p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe ba* xp(ba* p0, uint p1, int p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe bg* yq(bg* p0, uint p1, int p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe bm* zr(bm* p0, uint p1, int p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe bs* aau(bs* p0, uint p1, int p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe bz* abv(bz* p0, uint p1, byte p2);

	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
	public static extern unsafe cx* acw(cx* p0, uint p1, int p2);

	/// <summary>
	/// Leaves *h unchanged, ignores i and returns h so the call can be chained; jm and jp do the
	/// same for their types.
	/// </summary>
	public unsafe static PD_PyramidClass* jk(PD_PyramidClass* h, PD_PyramidClass* i)
	{
		return h;
	}

	public unsafe static PD_Port* jm(PD_Port* h, PD_Port* i)
	{
		return h;
	}

	/// <summary>
	/// jn, jq, jr, js and ke each forward h to one extern with fixed arguments and discard its
	/// result, so none of them reports a failure to its caller.
	/// </summary>
	public unsafe static void jn(PD_Memory* h)
	{
		Module.ald(h, 0u);
	}

	/// <summary>
	/// Copies three fields from i into h: the byte at offset 4 and the ints at 8 and 12. Bytes 0 to
	/// 3 and 5 to 7 of h keep whatever they held. No self-check is needed, because copying h onto
	/// itself writes back the same values.
	/// </summary>
	public unsafe static PD_OStream* jo(PD_OStream* h, PD_OStream* i)
	{
		*(sbyte*)((IntPtr)h + 4) = *(sbyte*)((IntPtr)i + 4);
		*(int*)((IntPtr)h + 8) = *(int*)((IntPtr)i + 8);
		*(int*)((IntPtr)h + 12) = *(int*)((IntPtr)i + 12);
		return h;
	}

	public unsafe static PD_Persistable* jp(PD_Persistable* h, PD_Persistable* i)
	{
		return h;
	}

	public unsafe static void jq(PD_String* h)
	{
		Module.ale(h, (sbyte*)0);
	}

	public unsafe static void jr(PD_StringW* h)
	{
		Module.alf(h, (char*)0);
	}

	public unsafe static void js(PD_Var* h)
	{
		Module.ali(h, 1, 1);
	}

	/// <summary>
	/// Copies only the int at offset 4 from i to h and leaves the first four bytes of h alone. The
	/// same one-field copy is repeated for u, ac, ad, ai, aj, ao, ap, av, aw, bb, bc, bh, bi, bn,
	/// bo, bt, bu, cy and cz.
	/// </summary>
	public unsafe static t* jt(t* h, t* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static u* jv(u* h, u* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	/// <summary>
	/// Forwards h to tl with a zero uint and a zero int; ko, kz, lk, lv, mi, mt, oc, oo and sl do
	/// the same with um, vn, wo, xp, yq, zr, aau, abv and acw.
	/// </summary>
	public unsafe static void kc(ab* h)
	{
		Module.tl(h, 0u, 0);
	}

	public unsafe static void ke(PD_VarArr* h)
	{
		Module.alk(h, 0u, 1, 1);
	}

	public unsafe static ac* kf(ac* h, ac* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static ad* kh(ad* h, ad* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static void ko(ah* h)
	{
		Module.um(h, 0u, 0);
	}

	public unsafe static ai* kq(ai* h, ai* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static aj* ks(aj* h, aj* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static void kz(an* h)
	{
		Module.vn(h, 0u, 0);
	}

	public unsafe static ao* lb(ao* h, ao* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static ap* ld(ap* h, ap* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static void lk(au* h)
	{
		Module.wo(h, 0u, 0);
	}

	public unsafe static av* lm(av* h, av* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static aw* lo(aw* h, aw* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static void lv(ba* h)
	{
		Module.xp(h, 0u, 0);
	}

	public unsafe static bb* lz(bb* h, bb* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static bc* mb(bc* h, bc* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static void mi(bg* h)
	{
		Module.yq(h, 0u, 0);
	}

	public unsafe static bh* mk(bh* h, bh* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static bi* mm(bi* h, bi* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static void mt(bm* h)
	{
		Module.zr(h, 0u, 0);
	}

	/// <summary>
	/// Zeroes three 4-byte slots at offsets 0, 4 and 8, twelve bytes in all, and returns h for
	/// chaining.
	/// </summary>
	[SpecialName]
	public unsafe static PD_PubInterface* mv(PD_PubInterface* h)
	{
		*(int*)h = 0;
		*(int*)((IntPtr)h + 4) = 0;
		*(int*)((IntPtr)h + 8) = 0;
		return h;
	}

	/// <summary>
	/// Assigns entry to h by copying the two ints at offsets 0 and 4; when both pointers name the
	/// same record, it skips the copy and returns h at once.
	/// </summary>
	public unsafe static PD_FileBinrecTblEntry* nh(PD_FileBinrecTblEntry* h, PD_FileBinrecTblEntry* entry)
	{
		// Passes 0 to PD_setUserError before anything else, as ni, oq, os, ow and the reset and
		// read helpers below also do.
		Module.PD_setUserError(0);
		PD_FileBinrecTblEntry* result;
		if (h == entry)
		{
			result = h;
		}
		else
		{
			*(int*)h = *(int*)entry;
			*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)entry + 4);
			result = h;
		}
		return result;
	}

	/// <summary>
	/// Equality over the same two ints that nh copies: returns 1 when both pointers name one record
	/// or when both ints match, otherwise 0. For example, records holding 3 and 7 and records
	/// holding 3 and 8 compare as 0, because the second int differs.
	/// </summary>
	public unsafe static byte ni(PD_FileBinrecTblEntry* h, PD_FileBinrecTblEntry* entry)
	{
		Module.PD_setUserError(0);
		byte result;
		if (h == entry)
		{
			result = 1;
		}
		else
		{
			if (*(int*)h == *(int*)entry && *(int*)((IntPtr)h + 4) == *(int*)((IntPtr)entry + 4))
			{
				result = 1;
			}
			else
			{
				result = 0;
			}
		}
		return result;
	}

	/// <summary>
	/// Calls alq on the whole component first, then alp, alo and aln on members embedded at offsets
	/// 684, 312 and 100, from the highest offset down. nl and nn use offsets 692, 320 and 108,
	/// eight bytes further, and nm uses 700, 328 and 116, sixteen bytes further. The gaps stay 212
	/// and 372 bytes in all four types.
	/// </summary>
	public unsafe static void nk(PD_Component* h)
	{
		Module.alq(h);
		Module.alp((PD_PubObjPort*)((IntPtr)h + 684));
		Module.alo((PD_ProcessPort*)((IntPtr)h + 312));
		Module.aln((PD_DataPort*)((IntPtr)h + 100));
	}

	public unsafe static void nl(PD_DataComponent* h)
	{
		Module.alr(h);
		Module.alp((PD_PubObjPort*)((IntPtr)h + 692));
		Module.alo((PD_ProcessPort*)((IntPtr)h + 320));
		Module.aln((PD_DataPort*)((IntPtr)h + 108));
	}

	public unsafe static void nm(PD_ProcessComponent* h)
	{
		Module.als(h);
		Module.alp((PD_PubObjPort*)((IntPtr)h + 700));
		Module.alo((PD_ProcessPort*)((IntPtr)h + 328));
		Module.aln((PD_DataPort*)((IntPtr)h + 116));
	}

	public unsafe static void nn(PD_PubObjComponent* h)
	{
		Module.alu(h);
		Module.alp((PD_PubObjPort*)((IntPtr)h + 692));
		Module.alo((PD_ProcessPort*)((IntPtr)h + 320));
		Module.aln((PD_DataPort*)((IntPtr)h + 108));
	}

	public unsafe static bn* nt(bn* h, bn* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static bo* nv(bo* h, bo* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static void oc(bs* h)
	{
		Module.aau(h, 0u, 0);
	}

	public unsafe static bt* oe(bt* h, bt* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static bu* og(bu* h, bu* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static void oo(bz* h)
	{
		Module.abv(h, 0u, 0);
	}

	/// <summary>
	/// Assigns obj to h in two steps: alx on the PD_StringW at the start of each record, then the
	/// int at offset 12. A self-assignment returns h without calling alx, so alx is never given the
	/// same string as both source and target.
	/// </summary>
	public unsafe static VP_CTX_MENU_ENTRY_DESC* oq(VP_CTX_MENU_ENTRY_DESC* h, VP_CTX_MENU_ENTRY_DESC* obj)
	{
		Module.PD_setUserError(0);
		VP_CTX_MENU_ENTRY_DESC* result;
		if (h == obj)
		{
			result = h;
		}
		else
		{
			Module.alx((PD_StringW*)h, (PD_StringW*)obj);
			*(int*)((IntPtr)h + 12) = *(int*)((IntPtr)obj + 12);
			result = h;
		}
		return result;
	}

	/// <summary>
	/// Compares the same fields that oq copies: returns 1 when both pointers are equal, or when aly
	/// reports a match and the ints at offset 12 are equal; otherwise returns 0. The &amp;&amp;
	/// skips reading offset 12 whenever aly returns 0.
	/// </summary>
	public unsafe static byte os(VP_CTX_MENU_ENTRY_DESC* h, VP_CTX_MENU_ENTRY_DESC* obj)
	{
		Module.PD_setUserError(0);
		byte result;
		if (h == obj)
		{
			result = 1;
		}
		else
		{
			if (Module.aly((PD_StringW*)h, (PD_StringW*)obj) != 0 && *(int*)((IntPtr)h + 12) == *(int*)((IntPtr)obj + 12))
			{
				result = 1;
			}
			else
			{
				result = 0;
			}
		}
		return result;
	}

	/// <summary>
	/// Hands the record's leading PD_StringW to the char* overload of alf with a null pointer and
	/// returns h; ou passes the same leading string to alg.
	/// </summary>
	[SpecialName]
	public unsafe static VP_CTX_MENU_ENTRY_DESC* ot(VP_CTX_MENU_ENTRY_DESC* h)
	{
		Module.alf((PD_StringW*)h, (char*)0);
		return h;
	}

	public unsafe static void ou(VP_CTX_MENU_ENTRY_DESC* h)
	{
		Module.alg((PD_StringW*)h);
	}

	/// <summary>
	/// Copies a managed string into a new native wide buffer that free releases; null gives null.
	/// </summary>
	public unsafe static char* ox(string str)
	{
		return (char*)Marshal.StringToHGlobalUni(str);
	}

	/// <summary>
	/// Narrow counterpart of ox.
	/// </summary>
	public unsafe static sbyte* ov(string str)
	{
		return (sbyte*)Marshal.StringToHGlobalAnsi(str);
	}

	/// <summary>
	/// Fills pdstr from a managed string and returns a status: 4 when ov yields a null pointer,
	/// otherwise 1.
	/// </summary>
	public unsafe static int ow(string str, PD_String* pdstr)
	{
		Module.PD_setUserError(0);
		// alz receives a null pointer before the branch, so pdstr has gone through alz with null
		// on every path, including the one that returns 4.
		Module.alz(pdstr, (sbyte*)0);
		int result;
		// A null string and an empty string take the same path: alz gets null once more and the
		// result is 1. For "ab", ov makes a narrow copy, alz receives it, and the copy is released
		// before 1 is returned.
		if (str != null && str.Length != 0)
		{
			sbyte* ptr = Module.ov(str);
			if (ptr == null)
			{
				result = 4;
			}
			else
			{
				// ptr is released right after alz returns, so this order requires that alz keep no
				// reference to ptr.
				Module.alz(pdstr, ptr);
				Module.free(ptr);
				result = 1;
			}
		}
		else
		{
			Module.alz(pdstr, (sbyte*)0);
			result = 1;
		}
		return result;
	}

	public unsafe static cy* sc(cy* h, cy* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static cz* se(cz* h, cz* i)
	{
		*(int*)((IntPtr)h + 4) = *(int*)((IntPtr)i + 4);
		return h;
	}

	public unsafe static void sl(cx* h)
	{
		Module.acw(h, 0u, 0);
	}

	/// <summary>
	/// Reads the int at offset 4, the slot jt copies, and returns it as uint, so a stored -1 comes
	/// back as 4294967295. so, sp, sq, sr, ss, st, su, sv and tf do the same for their types.
	/// </summary>
	public unsafe static uint sn(t* h)
	{
		return (uint)(*(int*)((IntPtr)h + 4));
	}

	public unsafe static uint so(ac* h)
	{
		return (uint)(*(int*)((IntPtr)h + 4));
	}

	public unsafe static uint sp(ai* h)
	{
		return (uint)(*(int*)((IntPtr)h + 4));
	}

	public unsafe static uint sq(ao* h)
	{
		return (uint)(*(int*)((IntPtr)h + 4));
	}

	public unsafe static uint sr(av* h)
	{
		return (uint)(*(int*)((IntPtr)h + 4));
	}

	public unsafe static uint ss(bb* h)
	{
		return (uint)(*(int*)((IntPtr)h + 4));
	}

	public unsafe static uint st(bh* h)
	{
		return (uint)(*(int*)((IntPtr)h + 4));
	}

	public unsafe static uint su(bn* h)
	{
		return (uint)(*(int*)((IntPtr)h + 4));
	}

	public unsafe static uint sv(bt* h)
	{
		return (uint)(*(int*)((IntPtr)h + 4));
	}

	public unsafe static uint tf(cy* h)
	{
		return (uint)(*(int*)((IntPtr)h + 4));
	}

	/// <summary>
	/// Returns the byte at offset 28 after passing 0 to PD_setUserError; uo, vp, wq, xr, ys, zt,
	/// aaw, abx and acy read the same offset in their own types.
	/// </summary>
	public unsafe static byte tn(ab* h)
	{
		Module.PD_setUserError(0);
		// The byte is returned as stored, so any nonzero value passes through unchanged rather
		// than being turned into 1.
		return *(byte*)((IntPtr)h + 28);
	}

	/// <summary>
	/// Returns 1 when the byte at offset 20 is zero or the int at offset 12 is zero, else 0. With
	/// byte 5 and int 3 the result is 0; with byte 5 and int 0 it is 1. uw, vx, wy, xz, za, aad,
	/// abe, acf and adj apply the same test to their types.
	/// </summary>
	public unsafe static byte tv(ab* h)
	{
		Module.PD_setUserError(0);
		// The || stops early, so the int at offset 12 is read only when the byte at offset 20 is
		// nonzero.
		return (byte)((*(sbyte*)((IntPtr)h + 20) == 0 || *(int*)((IntPtr)h + 12) == 0) ? 1 : 0);
	}

	public unsafe static byte uo(ah* h)
	{
		Module.PD_setUserError(0);
		return *(byte*)((IntPtr)h + 28);
	}

	public unsafe static byte uw(ah* h)
	{
		Module.PD_setUserError(0);
		return (byte)((*(sbyte*)((IntPtr)h + 20) == 0 || *(int*)((IntPtr)h + 12) == 0) ? 1 : 0);
	}

	public unsafe static byte vp(an* h)
	{
		Module.PD_setUserError(0);
		return *(byte*)((IntPtr)h + 28);
	}

	public unsafe static byte vx(an* h)
	{
		Module.PD_setUserError(0);
		return (byte)((*(sbyte*)((IntPtr)h + 20) == 0 || *(int*)((IntPtr)h + 12) == 0) ? 1 : 0);
	}

	public unsafe static byte wq(au* h)
	{
		Module.PD_setUserError(0);
		return *(byte*)((IntPtr)h + 28);
	}

	public unsafe static byte wy(au* h)
	{
		Module.PD_setUserError(0);
		return (byte)((*(sbyte*)((IntPtr)h + 20) == 0 || *(int*)((IntPtr)h + 12) == 0) ? 1 : 0);
	}

	public unsafe static byte xr(ba* h)
	{
		Module.PD_setUserError(0);
		return *(byte*)((IntPtr)h + 28);
	}

	public unsafe static byte xz(ba* h)
	{
		Module.PD_setUserError(0);
		return (byte)((*(sbyte*)((IntPtr)h + 20) == 0 || *(int*)((IntPtr)h + 12) == 0) ? 1 : 0);
	}

	public unsafe static byte ys(bg* h)
	{
		Module.PD_setUserError(0);
		return *(byte*)((IntPtr)h + 28);
	}

	public unsafe static byte za(bg* h)
	{
		Module.PD_setUserError(0);
		return (byte)((*(sbyte*)((IntPtr)h + 20) == 0 || *(int*)((IntPtr)h + 12) == 0) ? 1 : 0);
	}

	public unsafe static byte zt(bm* h)
	{
		Module.PD_setUserError(0);
		return *(byte*)((IntPtr)h + 28);
	}

	public unsafe static byte aad(bm* h)
	{
		Module.PD_setUserError(0);
		return (byte)((*(sbyte*)((IntPtr)h + 20) == 0 || *(int*)((IntPtr)h + 12) == 0) ? 1 : 0);
	}

	public unsafe static byte aaw(bs* h)
	{
		Module.PD_setUserError(0);
		return *(byte*)((IntPtr)h + 28);
	}

	public unsafe static byte abe(bs* h)
	{
		Module.PD_setUserError(0);
		return (byte)((*(sbyte*)((IntPtr)h + 20) == 0 || *(int*)((IntPtr)h + 12) == 0) ? 1 : 0);
	}

	public unsafe static byte abx(bz* h)
	{
		Module.PD_setUserError(0);
		return *(byte*)((IntPtr)h + 28);
	}

	public unsafe static byte acf(bz* h)
	{
		Module.PD_setUserError(0);
		return (byte)((*(sbyte*)((IntPtr)h + 20) == 0 || *(int*)((IntPtr)h + 12) == 0) ? 1 : 0);
	}

	public unsafe static byte acy(cx* h)
	{
		Module.PD_setUserError(0);
		return *(byte*)((IntPtr)h + 28);
	}

	public unsafe static byte adj(cx* h)
	{
		Module.PD_setUserError(0);
		return (byte)((*(sbyte*)((IntPtr)h + 20) == 0 || *(int*)((IntPtr)h + 12) == 0) ? 1 : 0);
	}

	/// <summary>
	/// Zeroes the ints at offsets 8 and 12, then the bytes at 5 and 4, and always returns 1. ail
	/// differs only by setting the byte at 4 to 1. afi/aip, afr/ait, aga/aix, agn/aje, agw/aji,
	/// ahj/ajp, aho/ajq, ahx/aju and aig/ajy are the same pairs for other types.
	/// </summary>
	public unsafe static int aez(z* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 0;
		return 1;
	}

	/// <summary>
	/// Tests and clears the byte at offset 5: returns 0 when it is already zero, otherwise zeroes
	/// it and returns 1. Two calls in a row after the byte is set give 1, then 0. afl, afu, agd,
	/// agq, agz, ahm, ahr, aia and aij do the same for their types.
	/// </summary>
	public unsafe static int afc(z* h)
	{
		Module.PD_setUserError(0);
		int result;
		// A reset through aez or ail zeroes this byte, so calling afc right after either one
		// returns 0.
		if (*(sbyte*)((IntPtr)h + 5) == 0)
		{
			result = 0;
		}
		else
		{
			*(sbyte*)((IntPtr)h + 5) = 0;
			result = 1;
		}
		return result;
	}

	/// <summary>
	/// Stores i as an int at offset 0 and p at offset 4, with no null check. A uint above
	/// int.MaxValue keeps its bits but reads back negative through an int, so 3000000000 reads as
	/// -1294967296. The next slot begins at offset 8, which leaves room only for a 4-byte pointer.
	/// </summary>
	public unsafe static void afh(v* h, uint i, PD_Var* p)
	{
		*(int*)h = (int)i;
		*(PD_Var**)((IntPtr)h + 4) = p;
	}

	/// <summary>
	/// Same reset as aez, applied to af.
	/// </summary>
	public unsafe static int afi(af* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 0;
		return 1;
	}

	public unsafe static int afl(af* h)
	{
		Module.PD_setUserError(0);
		int result;
		if (*(sbyte*)((IntPtr)h + 5) == 0)
		{
			result = 0;
		}
		else
		{
			*(sbyte*)((IntPtr)h + 5) = 0;
			result = 1;
		}
		return result;
	}

	/// <summary>
	/// Same store as afh, for ae and a PD_StringW pointer; afz, agm, agv, ahi, ahn, ahw, aif and
	/// aik repeat it with other pointer types.
	/// </summary>
	public unsafe static void afq(ae* h, uint i, PD_StringW* p)
	{
		*(int*)h = (int)i;
		*(PD_StringW**)((IntPtr)h + 4) = p;
	}

	public unsafe static int afr(al* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 0;
		return 1;
	}

	public unsafe static int afu(al* h)
	{
		Module.PD_setUserError(0);
		int result;
		if (*(sbyte*)((IntPtr)h + 5) == 0)
		{
			result = 0;
		}
		else
		{
			*(sbyte*)((IntPtr)h + 5) = 0;
			result = 1;
		}
		return result;
	}

	public unsafe static void afz(ak* h, uint i, PD_PubArg* p)
	{
		*(int*)h = (int)i;
		*(PD_PubArg**)((IntPtr)h + 4) = p;
	}

	public unsafe static int aga(ar* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 0;
		return 1;
	}

	public unsafe static int agd(ar* h)
	{
		Module.PD_setUserError(0);
		int result;
		if (*(sbyte*)((IntPtr)h + 5) == 0)
		{
			result = 0;
		}
		else
		{
			*(sbyte*)((IntPtr)h + 5) = 0;
			result = 1;
		}
		return result;
	}

	public unsafe static void agm(aq* h, uint i, cx* p)
	{
		*(int*)h = (int)i;
		*(cx**)((IntPtr)h + 4) = p;
	}

	public unsafe static int agn(ay* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 0;
		return 1;
	}

	public unsafe static int agq(ay* h)
	{
		Module.PD_setUserError(0);
		int result;
		if (*(sbyte*)((IntPtr)h + 5) == 0)
		{
			result = 0;
		}
		else
		{
			*(sbyte*)((IntPtr)h + 5) = 0;
			result = 1;
		}
		return result;
	}

	/// <summary>
	/// Here the stored pointer is a uint*, so the slot at offset 4 holds the address of an unsigned
	/// value rather than of a record.
	/// </summary>
	public unsafe static void agv(ax* h, uint i, uint* p)
	{
		*(int*)h = (int)i;
		*(uint**)((IntPtr)h + 4) = p;
	}

	public unsafe static int agw(be* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 0;
		return 1;
	}

	public unsafe static int agz(be* h)
	{
		Module.PD_setUserError(0);
		int result;
		if (*(sbyte*)((IntPtr)h + 5) == 0)
		{
			result = 0;
		}
		else
		{
			*(sbyte*)((IntPtr)h + 5) = 0;
			result = 1;
		}
		return result;
	}

	public unsafe static void ahi(bd* h, uint i, bm* p)
	{
		*(int*)h = (int)i;
		*(bm**)((IntPtr)h + 4) = p;
	}

	public unsafe static int ahj(bk* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 0;
		return 1;
	}

	public unsafe static int ahm(bk* h)
	{
		Module.PD_setUserError(0);
		int result;
		if (*(sbyte*)((IntPtr)h + 5) == 0)
		{
			result = 0;
		}
		else
		{
			*(sbyte*)((IntPtr)h + 5) = 0;
			result = 1;
		}
		return result;
	}

	public unsafe static void ahn(bj* h, uint i, PD_ProcessPortCnx* p)
	{
		*(int*)h = (int)i;
		*(PD_ProcessPortCnx**)((IntPtr)h + 4) = p;
	}

	public unsafe static int aho(bq* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 0;
		return 1;
	}

	public unsafe static int ahr(bq* h)
	{
		Module.PD_setUserError(0);
		int result;
		if (*(sbyte*)((IntPtr)h + 5) == 0)
		{
			result = 0;
		}
		else
		{
			*(sbyte*)((IntPtr)h + 5) = 0;
			result = 1;
		}
		return result;
	}

	public unsafe static void ahw(bp* h, uint i, PD_CompIcon* p)
	{
		*(int*)h = (int)i;
		*(PD_CompIcon**)((IntPtr)h + 4) = p;
	}

	public unsafe static int ahx(bw* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 0;
		return 1;
	}

	public unsafe static int aia(bw* h)
	{
		Module.PD_setUserError(0);
		int result;
		if (*(sbyte*)((IntPtr)h + 5) == 0)
		{
			result = 0;
		}
		else
		{
			*(sbyte*)((IntPtr)h + 5) = 0;
			result = 1;
		}
		return result;
	}

	public unsafe static void aif(bv* h, uint i, PD_CompEntry* p)
	{
		*(int*)h = (int)i;
		*(PD_CompEntry**)((IntPtr)h + 4) = p;
	}

	public unsafe static int aig(db* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 0;
		return 1;
	}

	public unsafe static int aij(db* h)
	{
		Module.PD_setUserError(0);
		int result;
		if (*(sbyte*)((IntPtr)h + 5) == 0)
		{
			result = 0;
		}
		else
		{
			*(sbyte*)((IntPtr)h + 5) = 0;
			result = 1;
		}
		return result;
	}

	public unsafe static void aik(da* h, uint i, PD_DataPortCnx* p)
	{
		*(int*)h = (int)i;
		*(PD_DataPortCnx**)((IntPtr)h + 4) = p;
	}

	/// <summary>
	/// Same reset as aez, except that the byte at offset 4 is left at 1; afc still returns 0
	/// afterwards, because byte 5 is cleared either way.
	/// </summary>
	public unsafe static int ail(z* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 1;
		return 1;
	}

	/// <summary>
	/// Zeroes the three slots at offsets 0, 4 and 8 of v, clearing the int and pointer that afh
	/// sets and the slot after them. aiq, aiu, aiy, ajb, ajf, ajj, ajm, ajr and ajv do the same for
	/// ae, ak, aq, da, ax, bd, bj, bp and bv.
	/// </summary>
	[SpecialName]
	public unsafe static v* aim(v* h)
	{
		*(int*)h = 0;
		*(int*)((IntPtr)h + 4) = 0;
		*(int*)((IntPtr)h + 8) = 0;
		return h;
	}

	public unsafe static int aip(af* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static ae* aiq(ae* h)
	{
		*(int*)h = 0;
		*(int*)((IntPtr)h + 4) = 0;
		*(int*)((IntPtr)h + 8) = 0;
		return h;
	}

	public unsafe static int ait(al* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static ak* aiu(ak* h)
	{
		*(int*)h = 0;
		*(int*)((IntPtr)h + 4) = 0;
		*(int*)((IntPtr)h + 8) = 0;
		return h;
	}

	public unsafe static int aix(ar* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static aq* aiy(aq* h)
	{
		*(int*)h = 0;
		*(int*)((IntPtr)h + 4) = 0;
		*(int*)((IntPtr)h + 8) = 0;
		return h;
	}

	/// <summary>
	/// Resets da, whose offsets 0 and 4 are filled by aik; it sits between the ar and ay helpers,
	/// not next to the other da and db helpers.
	/// </summary>
	[SpecialName]
	public unsafe static da* ajb(da* h)
	{
		*(int*)h = 0;
		*(int*)((IntPtr)h + 4) = 0;
		*(int*)((IntPtr)h + 8) = 0;
		return h;
	}

	public unsafe static int aje(ay* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static ax* ajf(ax* h)
	{
		*(int*)h = 0;
		*(int*)((IntPtr)h + 4) = 0;
		*(int*)((IntPtr)h + 8) = 0;
		return h;
	}

	public unsafe static int aji(be* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static bd* ajj(bd* h)
	{
		*(int*)h = 0;
		*(int*)((IntPtr)h + 4) = 0;
		*(int*)((IntPtr)h + 8) = 0;
		return h;
	}

	[SpecialName]
	public unsafe static bj* ajm(bj* h)
	{
		*(int*)h = 0;
		*(int*)((IntPtr)h + 4) = 0;
		*(int*)((IntPtr)h + 8) = 0;
		return h;
	}

	public unsafe static int ajp(bk* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 1;
		return 1;
	}

	public unsafe static int ajq(bq* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static bp* ajr(bp* h)
	{
		*(int*)h = 0;
		*(int*)((IntPtr)h + 4) = 0;
		*(int*)((IntPtr)h + 8) = 0;
		return h;
	}

	public unsafe static int aju(bw* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 1;
		return 1;
	}

	[SpecialName]
	public unsafe static bv* ajv(bv* h)
	{
		*(int*)h = 0;
		*(int*)((IntPtr)h + 4) = 0;
		*(int*)((IntPtr)h + 8) = 0;
		return h;
	}

	/// <summary>
	/// Last of the resets that set the byte at offset 4 to 1; like the others, it returns 1
	/// unconditionally, so its result never signals a failure.
	/// </summary>
	public unsafe static int ajy(db* h)
	{
		Module.PD_setUserError(0);
		*(int*)((IntPtr)h + 8) = 0;
		*(int*)((IntPtr)h + 8 + 4) = 0;
		*(sbyte*)((IntPtr)h + 5) = 0;
		*(sbyte*)((IntPtr)h + 4) = 1;
		return 1;
	}
}
