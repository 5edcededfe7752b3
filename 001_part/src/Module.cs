/*
 * Declares, as static extern methods with no managed body, the unmanaged entry points that
 * Module's helpers call, grouped loosely by the native types they take: strings, vectors and
 * matrices, ports and components, command stacks, forms and widgets, and raw memory. Every
 * declaration carries MethodImplOptions.Unmanaged, PreserveSig and SuppressUnmanagedCodeSecurity,
 * and some add SpecialName. The helpers in Module's other part reach native code only through
 * these: ze calls aeo, then adi, adh and adg; zm goes through aey; zz goes through aat; several
 * accessors pass 0 to PD_setUserError before touching their record. Native results come back
 * unconverted, so byte results stay raw bytes, except for adu, whose bool result relies on the
 * MarshalAs attribute that this using directive brings into scope.
 */
using System.Runtime.InteropServices;

internal partial class Module {
    /// <summary>
    /// Every extern below repeats this attribute set. Unmanaged marks the method body as unmanaged
    /// code. PreserveSig keeps the declared signature as written, so the native return value is
    /// handed back as is rather than translated. SuppressUnmanagedCodeSecurity drops the runtime's
    /// unmanaged-code permission check on each call. delete takes any pointer as void*, since C#
    /// converts every pointer type to void* implicitly, so nothing in its type ties it to a
    /// particular allocation call.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void delete(void* p0);

    /// <summary>
    /// PD_setUserError takes one int. VP_uiLayerAppCallbackObjSetIP, VP_uiLayerCompViewerGetComp,
    /// aav, abd, abx, aca and acg each call it with 0 before doing their own work. zq, zs, ze, zm,
    /// zz, aal, acf and ach never call it, so only the first group passes it 0 on every run.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void PD_setUserError(int p0);

    /// <summary>
    /// acn takes a PD_Color pointer and four floats by value, and returns an int. C# has no
    /// implicit conversion from double to float, so callers holding double values must cast each of
    /// the four explicitly at the call site.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int acn(PD_Color* p0, float p1, float p2, float p3, float p4);

    /// <summary>
    /// aco takes two PD_Color pointers and returns a PD_Color pointer, without SpecialName. ahj is
    /// the one-argument SpecialName extern over the same type, and acn is the only PD_Color extern
    /// that also takes scalar values.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Color* aco(PD_Color* p0, PD_Color* p1);

    /// <summary>
    /// acp takes a PD_Memory pointer and one uint, and returns a PD_Memory pointer. It carries
    /// SpecialName, as do acq and acr, which share this shape of a record pointer followed by
    /// counts.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Memory* acp(PD_Memory* p0, uint p1);

    /// <summary>
    /// acq follows acp's shape for PD_VectorArr: a record pointer and one uint go in, and a pointer
    /// of the same record type comes out.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_VectorArr* acq(PD_VectorArr* p0, uint p1);

    /// <summary>
    /// acr takes two uint values after its PD_Matrix pointer, making it the only extern in this
    /// SpecialName pointer-plus-count group that takes two counts.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Matrix* acr(PD_Matrix* p0, uint p1, uint p2);

    /// <summary>
    /// acs takes a PD_3DMatrix pointer and returns nothing. acu, both aen overloads and agy take
    /// the same matrix type.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void acs(PD_3DMatrix* p0);

    /// <summary>
    /// act takes an untyped pointer, like delete and free, so a caller can pass any record address
    /// to it without writing a cast.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void act(void* p0);

    /// <summary>
    /// acu takes two PD_3DMatrix pointers and returns one, without SpecialName. The two-pointer aen
    /// overload has exactly the same parameter and return types but carries the attribute, so the
    /// two names can't be swapped by looking at types alone.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DMatrix* acu(PD_3DMatrix* p0, PD_3DMatrix* p1);

    /// <summary>
    /// acv has three overloads, all SpecialName and all returning PD_String*. This one takes an
    /// sbyte pointer; the second takes a char pointer and the third another PD_String. Overload
    /// choice follows the static type of the second argument, so passing a char* picks the 16-bit
    /// form, not this 8-bit one.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_String* acv(PD_String* p0, sbyte* p1);

    /// <summary>
    /// acw pairs a PD_StringW pointer with a char pointer here, and with a second PD_StringW in its
    /// other overload. Both overloads carry SpecialName and return PD_StringW*.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_StringW* acw(PD_StringW* p0, char* p1);

    /// <summary>
    /// acx takes a single PD_StringW pointer and returns nothing. aep and aet also take a single
    /// PD_StringW but return a char pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void acx(PD_StringW* p0);

    /// <summary>
    /// acy takes a PD_Var pointer, an int and a byte, and returns a PD_Var pointer. A C# bool can't
    /// be passed where the byte is expected; it has to be converted explicitly to 0 or 1.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Var* acy(PD_Var* p0, int p1, byte p2);

    /// <summary>
    /// acz takes a PD_Var pointer and returns nothing. It is the only PD_Var extern with no other
    /// arguments and no result.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void acz(PD_Var* p0);

    /// <summary>
    /// ada takes a PD_VarArr pointer, a uint, an int and a byte, and returns a PD_VarArr pointer.
    /// ajb and ahx are the other externs that take PD_VarArr.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_VarArr* ada(PD_VarArr* p0, uint p1, int p2, byte p3);

    /// <summary>
    /// adb has three overloads, all returning PD_StringW*, that differ only in the second argument:
    /// an sbyte pointer here, a PD_StringW pointer in the next, and a char pointer in the third.
    /// None carries SpecialName, unlike acw, whose two overloads take the same PD_StringW and char
    /// argument types.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_StringW* adb(PD_StringW* p0, sbyte* p1);

    /// <summary>
    /// This adb overload takes two PD_StringW pointers. A call with a PD_StringW* second argument
    /// binds here and never to the char or sbyte forms, because C# has no implicit conversion
    /// between different pointer types other than to void*.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_StringW* adb(PD_StringW* p0, PD_StringW* p1);

    /// <summary>
    /// adc takes two PD_StringW pointers and returns a byte. Like every byte-returning extern here
    /// except adu, the value arrives unconverted, and since a byte can't stand in for a bool in C#,
    /// callers must compare it explicitly.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte adc(PD_StringW* p0, PD_StringW* p1);

    /// <summary>
    /// The second acw overload takes a PD_StringW pointer as both arguments and returns
    /// PD_StringW*. It carries SpecialName, as the char overload does.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_StringW* acw(PD_StringW* p0, PD_StringW* p1);

    /// <summary>
    /// ade takes a PD_PubArg pointer and returns nothing. PD_PubArg has the most externs of any
    /// type in the class, including afo, both agf forms, agg, and the aia through ajo group.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void ade(PD_PubArg* p0);

    /// <summary>
    /// adf takes two PD_Var pointers and returns one, with SpecialName. The PD_Var overload of afn
    /// has the same parameter and return types without the attribute.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Var* adf(PD_Var* p0, PD_Var* p1);

    /// <summary>
    /// adg takes a PD_DataPort pointer and returns nothing. ze calls it last, on the record at byte
    /// offset 116 inside a PD_CompVar, after adi and adh have run on the records at 700 and 328.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void adg(PD_DataPort* p0);

    /// <summary>
    /// adh takes a PD_ProcessPort pointer and returns nothing. ze passes it the address 328 bytes
    /// into the PD_CompVar, between the adi call at offset 700 and the adg call at offset 116, so
    /// the three sub-records are handed over from the highest offset down.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void adh(PD_ProcessPort* p0);

    /// <summary>
    /// adi takes a PD_PubObjPort pointer and returns nothing. ze calls it directly after aeo, on
    /// the PD_CompVar address plus 700; this is the first of its three offset calls.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void adi(PD_PubObjPort* p0);

    /// <summary>
    /// adj takes a PD_Component pointer and returns nothing. The data, process and public-object
    /// component types each get their own single-pointer extern directly after it.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void adj(PD_Component* p0);

    /// <summary>
    /// adk takes a PD_DataComponent pointer and returns nothing. No other extern here takes this
    /// type.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void adk(PD_DataComponent* p0);

    /// <summary>
    /// adl takes a PD_ProcessComponent pointer and returns nothing. It has the same shape as adk
    /// and adm, but the types differ, so a pointer of one type won't bind to the others.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void adl(PD_ProcessComponent* p0);

    /// <summary>
    /// adm takes a PD_PubObjComponent pointer and returns nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void adm(PD_PubObjComponent* p0);

    /// <summary>
    /// adn takes a PD_CompIcon pointer and returns nothing. afq, both agi forms and agj are the
    /// other PD_CompIcon externs.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void adn(PD_CompIcon* p0);

    /// <summary>
    /// ado takes a PD_CompEntry pointer and returns nothing. afr, both agk forms and agl are the
    /// other PD_CompEntry externs.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void ado(PD_CompEntry* p0);

    /// <summary>
    /// adp takes two PD_Vector pointers and returns one, without SpecialName. The two-pointer adr
    /// overload has the same types and carries the attribute.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Vector* adp(PD_Vector* p0, PD_Vector* p1);

    /// <summary>
    /// adq takes two PD_Vector pointers and returns a raw byte, not a marshalled bool as adu does
    /// for PD_GraphicContext.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte adq(PD_Vector* p0, PD_Vector* p1);

    /// <summary>
    /// The one-argument adr overload takes a single PD_Vector pointer and returns one, with
    /// SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Vector* adr(PD_Vector* p0);

    /// <summary>
    /// ads takes a PD_Vector pointer and returns nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void ads(PD_Vector* p0);

    /// <summary>
    /// The two-argument adr overload takes two PD_Vector pointers and returns one. It has the same
    /// types as adp but carries SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Vector* adr(PD_Vector* p0, PD_Vector* p1);

    /// <summary>
    /// adt takes two PD_GraphicContext pointers and returns one. ahk is the one-argument
    /// SpecialName extern over the same type, and adv and adw return nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_GraphicContext* adt(PD_GraphicContext* p0, PD_GraphicContext* p1);

    /// <summary>
    /// adu is the only extern in the class whose result is marshalled to bool. UnmanagedType.U1
    /// reads one native byte, mapping zero to false and any other value to true. Other two-pointer
    /// tests such as adq return the byte itself.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    [return: MarshalAs(UnmanagedType.U1)]
    unsafe public static extern bool adu(PD_GraphicContext* p0, PD_GraphicContext* p1);

    /// <summary>
    /// adv takes a PD_GraphicContext pointer and returns nothing. adw has the identical signature,
    /// so a call that uses one name in place of the other still compiles.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void adv(PD_GraphicContext* p0);

    /// <summary>
    /// adw has the same signature as adv: a PD_GraphicContext pointer in and no result.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void adw(PD_GraphicContext* p0);

    /// <summary>
    /// adx takes and returns a PD_3DPropContainer pointer, with SpecialName. It is the only extern
    /// over that type.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DPropContainer* adx(PD_3DPropContainer* p0);

    /// <summary>
    /// ady takes a PD_3DGeometry pointer and returns nothing. It is the only extern over that type.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void ady(PD_3DGeometry* p0);

    /// <summary>
    /// adz takes a PD_3DVertex pointer and returns nothing. afs, both agm forms and agn also take
    /// PD_3DVertex.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void adz(PD_3DVertex* p0);

    /// <summary>
    /// aea takes a PD_3DLine pointer and returns nothing. aft, both ago forms and agp also take
    /// PD_3DLine, whereas aed takes the separate PD_3DLines type.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aea(PD_3DLine* p0);

    /// <summary>
    /// aeb takes two PD_GraphicView pointers and returns one. No other extern here uses
    /// PD_GraphicView.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_GraphicView* aeb(PD_GraphicView* p0, PD_GraphicView* p1);

    /// <summary>
    /// aec takes two PD_Command pointers and returns one. afc also returns a PD_Command pointer,
    /// but it takes a PD_CmdStack and a uint.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Command* aec(PD_Command* p0, PD_Command* p1);

    /// <summary>
    /// aed takes a PD_3DLines pointer, not a PD_3DLine pointer. The two are distinct pointer types,
    /// so neither converts to the other without an explicit cast.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aed(PD_3DLines* p0);

    /// <summary>
    /// aee takes a PD_WForm pointer and returns nothing. ajc takes the same type and returns an
    /// untyped pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aee(PD_WForm* p0);

    /// <summary>
    /// aef takes a PD_WidgetDesc pointer and returns nothing. afw, agt and ahh are the other
    /// PD_WidgetDesc externs.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aef(PD_WidgetDesc* p0);

    /// <summary>
    /// aeg takes a PD_CompWinForm pointer and returns nothing. It is the only extern over that
    /// type.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aeg(PD_CompWinForm* p0);

    /// <summary>
    /// aeh takes a PD_String pointer and returns nothing. aes takes the same type and returns an
    /// sbyte pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aeh(PD_String* p0);

    /// <summary>
    /// aei takes two PD_CompCallerState pointers and returns one. It is the only extern over that
    /// type.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_CompCallerState* aei(PD_CompCallerState* p0, PD_CompCallerState* p1);

    /// <summary>
    /// aej takes a PD_SCPEntry pointer and returns nothing. The bitmap-entry and data-entry SCP
    /// types each have their own externs further down.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aej(PD_SCPEntry* p0);

    /// <summary>
    /// The third adb overload takes a char pointer, the 16-bit counterpart of the sbyte overload;
    /// both return PD_StringW*.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_StringW* adb(PD_StringW* p0, char* p1);

    /// <summary>
    /// aek takes a gv pointer, a uint and a byte, and returns a gv pointer, with SpecialName. ahq
    /// takes two gv pointers instead.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern gv* aek(gv* p0, uint p1, byte p2);

    /// <summary>
    /// ael has the same shape as aek for gw: a gw pointer, a uint and a byte in, a gw pointer out,
    /// with SpecialName. ahp takes two gw pointers instead.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern gw* ael(gw* p0, uint p1, byte p2);

    /// <summary>
    /// aem takes a PD_3DObject pointer and returns an int. aiq, aiw and aix are the other
    /// PD_3DObject externs.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int aem(PD_3DObject* p0);

    /// <summary>
    /// The two-pointer aen overload takes and returns PD_3DMatrix pointers, with SpecialName. Its
    /// one-argument overload, also SpecialName, appears further down.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DMatrix* aen(PD_3DMatrix* p0, PD_3DMatrix* p1);

    /// <summary>
    /// aeo takes a PD_CompVar pointer and returns nothing. ze passes it the whole PD_CompVar before
    /// handling the sub-records at offsets 700, 328 and 116, so aeo reaches those sub-records
    /// before adi, adh and adg run on them.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aeo(PD_CompVar* p0);

    /// <summary>
    /// malloc takes a 32-bit uint size and returns void*. A long or nuint size needs an explicit
    /// narrowing cast, and in an unchecked context that cast silently wraps any value above
    /// uint.MaxValue.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void* malloc(uint p0);

    /// <summary>
    /// PD_reportStatus takes an int, an sbyte pointer and a uint, and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int PD_reportStatus(int p0, sbyte* p1, uint p2);

    /// <summary>
    /// wcsdup takes and returns a char pointer. A C# char is 16 bits, the same element type passed
    /// to PD_strcmpW and PD_isEmptyStrW.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern char* wcsdup(char* p0);

    /// <summary>
    /// __CxxUnregisterExceptionObject takes an untyped pointer and an int, and returns nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void __CxxUnregisterExceptionObject(void* p0, int p1);

    /// <summary>
    /// __CxxRegisterExceptionObject takes two untyped pointers and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int __CxxRegisterExceptionObject(void* p0, void* p1);

    /// <summary>
    /// __CxxQueryExceptionSize takes no arguments and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int __CxxQueryExceptionSize();

    /// <summary>
    /// __CxxDetectRethrow takes one untyped pointer and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int __CxxDetectRethrow(void* p0);

    /// <summary>
    /// __CxxExceptionFilter takes three untyped pointers with an int between the second and third,
    /// and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int __CxxExceptionFilter(void* p0, void* p1, int p2, void* p3);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void free(void* p0);

    /// <summary>
    /// aep takes a PD_StringW pointer and returns a char pointer. aet has the identical signature.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern char* aep(PD_StringW* p0);

    /// <summary>
    /// PD_compFindRef takes a char pointer and returns a PD_Component pointer. VP_compFindByName
    /// returns the separate VP_Component type and takes an extra ea pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Component* PD_compFindRef(char* p0);

    /// <summary>
    /// aeq takes a VP_System pointer and returns an int. aer has the identical signature.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int aeq(VP_System* p0);

    /// <summary>
    /// aer takes a VP_System pointer and returns an int, exactly like aeq.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int aer(VP_System* p0);

    /// <summary>
    /// aes takes a PD_String pointer and returns an sbyte pointer, the 8-bit counterpart of aep and
    /// aet, which return char pointers from PD_StringW.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern sbyte* aes(PD_String* p0);

    /// <summary>
    /// VP_displayHelp takes an sbyte pointer and returns nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void VP_displayHelp(sbyte* p0);

    /// <summary>
    /// aet takes a PD_StringW pointer and returns a char pointer, exactly like aep.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern char* aet(PD_StringW* p0);

    /// <summary>
    /// The char-pointer acv overload turns a 16-bit argument into a PD_String*, whereas its sbyte
    /// sibling takes 8-bit elements.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_String* acv(PD_String* p0, char* p1);

    /// <summary>
    /// PD_netMessageBoxOk takes two sbyte pointers and an int, and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int PD_netMessageBoxOk(sbyte* p0, sbyte* p1, int p2);

    /// <summary>
    /// PD_netFileExists takes a char pointer and returns a raw byte. Callers must compare it with
    /// zero, because it isn't marshalled to bool.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte PD_netFileExists(char* p0);

    /// <summary>
    /// aeu has two overloads, both returning PD_StringW*: this one takes a char pointer, and the
    /// other an sbyte pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_StringW* aeu(PD_StringW* p0, char* p1);

    /// <summary>
    /// PD_strcmpW takes two char pointers and returns an int. PD_strcmp has the same shape for
    /// sbyte pointers.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int PD_strcmpW(char* p0, char* p1);

    /// <summary>
    /// aev takes a PD_Component pointer and returns a char pointer. aez has the identical
    /// signature.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern char* aev(PD_Component* p0);

    /// <summary>
    /// aew takes an ip pointer, a PD_StringW pointer and a PD_Component** slot, and returns an int.
    /// The ip type is the one zm passes on to aey.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int aew(ip* p0, PD_StringW* p1, PD_Component** p2);

    /// <summary>
    /// aex takes an ip pointer and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int aex(ip* p0);

    /// <summary>
    /// aez takes a PD_Component pointer and returns a char pointer, exactly like aev.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern char* aez(PD_Component* p0);

    /// <summary>
    /// afa takes a PD_CmdStack pointer and a uint pointer, and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int afa(PD_CmdStack* p0, uint* p1);

    /// <summary>
    /// afb takes a PD_StringW pointer, an sbyte pointer and a second PD_StringW pointer, and
    /// returns PD_StringW*. It mixes 8-bit and 16-bit forms in one call.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_StringW* afb(PD_StringW* p0, sbyte* p1, PD_StringW* p2);

    /// <summary>
    /// afc takes a PD_CmdStack pointer and a uint, and returns a PD_Command pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Command* afc(PD_CmdStack* p0, uint p1);

    /// <summary>
    /// afd takes a PD_CmdStack pointer and returns a uint, the same type as afc's index argument,
    /// so the two can be combined without a cast.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern uint afd(PD_CmdStack* p0);

    /// <summary>
    /// VP_drawProgram takes a VP_System, a VP_Program, a VP_LocalSys and an HDC__ pointer plus a
    /// trailing byte, and returns nothing. The byte is passed raw, so a bool must be converted
    /// first.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void VP_drawProgram(VP_System* p0, VP_Program* p1, VP_LocalSys* p2, HDC__* p3, byte p4);

    /// <summary>
    /// afe takes a PD_CmdStack pointer and returns an int. afg has the identical signature.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int afe(PD_CmdStack* p0);

    /// <summary>
    /// aff takes a PD_CmdStack pointer and a byte, and returns a byte. afh has the identical
    /// signature.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte aff(PD_CmdStack* p0, byte p1);

    /// <summary>
    /// afg takes a PD_CmdStack pointer and returns an int, exactly like afe.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int afg(PD_CmdStack* p0);

    /// <summary>
    /// afh takes a PD_CmdStack pointer and a byte, and returns a byte, exactly like aff.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte afh(PD_CmdStack* p0, byte p1);

    /// <summary>
    /// afi takes a VP_Program pointer and returns nothing. VP_drawProgram also takes a VP_Program.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void afi(VP_Program* p0);

    /// <summary>
    /// afj takes a PD_ProcessPort pointer and returns a byte. PD_ProcessPort has more externs than
    /// most types here: adh, afl, afm and the aie through ain group.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte afj(PD_ProcessPort* p0);

    /// <summary>
    /// afk takes a VP_Component pointer and returns a char pointer. ahw takes the same type and
    /// returns an sbyte pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern char* afk(VP_Component* p0);

    /// <summary>
    /// afl takes a PD_ProcessPort pointer and a PD_StringW pointer, and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int afl(PD_ProcessPort* p0, PD_StringW* p1);

    /// <summary>
    /// afm takes a PD_ProcessPort pointer and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int afm(PD_ProcessPort* p0);

    /// <summary>
    /// This afn overload takes two PD_Var pointers and returns one, without SpecialName. Its other
    /// overload takes a char pointer as the second argument.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Var* afn(PD_Var* p0, PD_Var* p1);

    /// <summary>
    /// afo takes two PD_PubArg pointers and returns one, without SpecialName. The two-argument agf
    /// has the same types and carries the attribute.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_PubArg* afo(PD_PubArg* p0, PD_PubArg* p1);

    /// <summary>
    /// afp takes two PD_ProcessPortCnx pointers and returns one. agh is the byte-returning
    /// two-pointer extern over the same type, and ahg the one-argument SpecialName form.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_ProcessPortCnx* afp(PD_ProcessPortCnx* p0, PD_ProcessPortCnx* p1);

    /// <summary>
    /// afq takes two PD_CompIcon pointers and returns one, without SpecialName, unlike the
    /// two-argument agi.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_CompIcon* afq(PD_CompIcon* p0, PD_CompIcon* p1);

    /// <summary>
    /// afr takes two PD_CompEntry pointers and returns one, without SpecialName, unlike the
    /// two-argument agk.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_CompEntry* afr(PD_CompEntry* p0, PD_CompEntry* p1);

    /// <summary>
    /// afs takes two PD_3DVertex pointers and returns one, without SpecialName, unlike the
    /// two-argument agm.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DVertex* afs(PD_3DVertex* p0, PD_3DVertex* p1);

    /// <summary>
    /// aft takes two PD_3DLine pointers and returns one, without SpecialName, unlike the
    /// two-argument ago.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DLine* aft(PD_3DLine* p0, PD_3DLine* p1);

    /// <summary>
    /// afu takes two VP_Link pointers and returns one. agq has one- and two-argument SpecialName
    /// forms for the same type, and agr returns a byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern VP_Link* afu(VP_Link* p0, VP_Link* p1);

    /// <summary>
    /// afv takes two PD_WinUIProperty pointers and returns one. ags is the only other extern over
    /// that type.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_WinUIProperty* afv(PD_WinUIProperty* p0, PD_WinUIProperty* p1);

    /// <summary>
    /// afw takes two PD_WidgetDesc pointers and returns one. agt returns a byte from the same pair
    /// of types.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_WidgetDesc* afw(PD_WidgetDesc* p0, PD_WidgetDesc* p1);

    /// <summary>
    /// afx takes two PD_CompWinEvtCBStruct pointers and returns one. agu has one- and two-argument
    /// SpecialName forms, and agv returns a byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_CompWinEvtCBStruct* afx(PD_CompWinEvtCBStruct* p0, PD_CompWinEvtCBStruct* p1);

    /// <summary>
    /// afy takes two PD_SCPBitmapEntry pointers and returns one. agw returns a byte from the same
    /// types, and aio is the one-argument SpecialName form.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_SCPBitmapEntry* afy(PD_SCPBitmapEntry* p0, PD_SCPBitmapEntry* p1);

    /// <summary>
    /// afz takes two PD_SCPDataEntry pointers and returns one. aga, agx and aip are the other
    /// PD_SCPDataEntry externs.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_SCPDataEntry* afz(PD_SCPDataEntry* p0, PD_SCPDataEntry* p1);

    /// <summary>
    /// aga takes a PD_SCPDataEntry pointer and returns nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aga(PD_SCPDataEntry* p0);

    /// <summary>
    /// agb takes two VP_CompPortDesc pointers and returns one. agz returns a byte from the same
    /// types, and ahi is the one-argument SpecialName form.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern VP_CompPortDesc* agb(VP_CompPortDesc* p0, VP_CompPortDesc* p1);

    /// <summary>
    /// agc takes two PD_DataPortCnx pointers and returns one. aha returns a byte from the same
    /// types, and ahf is the one-argument SpecialName form.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_DataPortCnx* agc(PD_DataPortCnx* p0, PD_DataPortCnx* p1);

    /// <summary>
    /// agd takes two PD_3DVertexRef pointers and returns one. ahb has one- and two-argument
    /// SpecialName forms, and ahc returns a byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DVertexRef* agd(PD_3DVertexRef* p0, PD_3DVertexRef* p1);

    /// <summary>
    /// age takes two PD_Var pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte age(PD_Var* p0, PD_Var* p1);

    /// <summary>
    /// PD_msg takes two uint values and returns an sbyte pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern sbyte* PD_msg(uint p0, uint p1);

    /// <summary>
    /// The two-argument agf overload takes and returns PD_PubArg pointers, with SpecialName. Its
    /// one-argument overload appears further down.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_PubArg* agf(PD_PubArg* p0, PD_PubArg* p1);

    /// <summary>
    /// agg takes two PD_PubArg pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte agg(PD_PubArg* p0, PD_PubArg* p1);

    /// <summary>
    /// agh takes two PD_ProcessPortCnx pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte agh(PD_ProcessPortCnx* p0, PD_ProcessPortCnx* p1);

    /// <summary>
    /// The two-argument agi overload takes and returns PD_CompIcon pointers, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_CompIcon* agi(PD_CompIcon* p0, PD_CompIcon* p1);

    /// <summary>
    /// agj takes two PD_CompIcon pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte agj(PD_CompIcon* p0, PD_CompIcon* p1);

    /// <summary>
    /// The two-argument agk overload takes and returns PD_CompEntry pointers, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_CompEntry* agk(PD_CompEntry* p0, PD_CompEntry* p1);

    /// <summary>
    /// agl takes two PD_CompEntry pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte agl(PD_CompEntry* p0, PD_CompEntry* p1);

    /// <summary>
    /// The two-argument agm overload takes and returns PD_3DVertex pointers, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DVertex* agm(PD_3DVertex* p0, PD_3DVertex* p1);

    /// <summary>
    /// agn takes two PD_3DVertex pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte agn(PD_3DVertex* p0, PD_3DVertex* p1);

    /// <summary>
    /// The two-argument ago overload takes and returns PD_3DLine pointers, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DLine* ago(PD_3DLine* p0, PD_3DLine* p1);

    /// <summary>
    /// agp takes two PD_3DLine pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte agp(PD_3DLine* p0, PD_3DLine* p1);

    /// <summary>
    /// The two-argument agq overload takes and returns VP_Link pointers, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern VP_Link* agq(VP_Link* p0, VP_Link* p1);

    /// <summary>
    /// agr takes two VP_Link pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte agr(VP_Link* p0, VP_Link* p1);

    /// <summary>
    /// ags takes two PD_WinUIProperty pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte ags(PD_WinUIProperty* p0, PD_WinUIProperty* p1);

    /// <summary>
    /// agt takes two PD_WidgetDesc pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte agt(PD_WidgetDesc* p0, PD_WidgetDesc* p1);

    /// <summary>
    /// The two-argument agu overload takes and returns PD_CompWinEvtCBStruct pointers, with
    /// SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_CompWinEvtCBStruct* agu(PD_CompWinEvtCBStruct* p0, PD_CompWinEvtCBStruct* p1);

    /// <summary>
    /// agv takes two PD_CompWinEvtCBStruct pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte agv(PD_CompWinEvtCBStruct* p0, PD_CompWinEvtCBStruct* p1);

    /// <summary>
    /// agw takes two PD_SCPBitmapEntry pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte agw(PD_SCPBitmapEntry* p0, PD_SCPBitmapEntry* p1);

    /// <summary>
    /// agx takes two PD_SCPDataEntry pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte agx(PD_SCPDataEntry* p0, PD_SCPDataEntry* p1);

    /// <summary>
    /// agy takes two PD_3DMatrix pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte agy(PD_3DMatrix* p0, PD_3DMatrix* p1);

    /// <summary>
    /// agz takes two VP_CompPortDesc pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte agz(VP_CompPortDesc* p0, VP_CompPortDesc* p1);

    /// <summary>
    /// aha takes two PD_DataPortCnx pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte aha(PD_DataPortCnx* p0, PD_DataPortCnx* p1);

    /// <summary>
    /// The two-argument ahb overload takes and returns PD_3DVertexRef pointers, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DVertexRef* ahb(PD_3DVertexRef* p0, PD_3DVertexRef* p1);

    /// <summary>
    /// ahc takes two PD_3DVertexRef pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte ahc(PD_3DVertexRef* p0, PD_3DVertexRef* p1);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void* ahd(uint p0);

    /// <summary>
    /// ahe takes two PD_WFormCmdWidgetDesc pointers and returns one. ajq returns a byte from the
    /// same types, and ajr is the one-argument SpecialName form.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_WFormCmdWidgetDesc* ahe(PD_WFormCmdWidgetDesc* p0, PD_WFormCmdWidgetDesc* p1);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void* @new(uint p0);

    /// <summary>
    /// memmove takes a destination pointer, a source pointer and a uint count, and returns void*.
    /// The count is 32 bits, so larger lengths need an explicit cast that can wrap in an unchecked
    /// context.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void* memmove(void* p0, void* p1, uint p2);

    /// <summary>
    /// The one-argument agf overload takes and returns a PD_PubArg pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_PubArg* agf(PD_PubArg* p0);

    /// <summary>
    /// ahf takes and returns a PD_DataPortCnx pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_DataPortCnx* ahf(PD_DataPortCnx* p0);

    /// <summary>
    /// ahg takes and returns a PD_ProcessPortCnx pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_ProcessPortCnx* ahg(PD_ProcessPortCnx* p0);

    /// <summary>
    /// The one-argument agi overload takes and returns a PD_CompIcon pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_CompIcon* agi(PD_CompIcon* p0);

    /// <summary>
    /// The one-argument agk overload takes and returns a PD_CompEntry pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_CompEntry* agk(PD_CompEntry* p0);

    /// <summary>
    /// The one-argument agm overload takes and returns a PD_3DVertex pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DVertex* agm(PD_3DVertex* p0);

    /// <summary>
    /// The one-argument ago overload takes and returns a PD_3DLine pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DLine* ago(PD_3DLine* p0);

    /// <summary>
    /// The one-argument ahb overload takes and returns a PD_3DVertexRef pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DVertexRef* ahb(PD_3DVertexRef* p0);

    /// <summary>
    /// ahh takes and returns a PD_WidgetDesc pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_WidgetDesc* ahh(PD_WidgetDesc* p0);

    /// <summary>
    /// The one-argument aen overload takes and returns a PD_3DMatrix pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DMatrix* aen(PD_3DMatrix* p0);

    /// <summary>
    /// ahi takes and returns a VP_CompPortDesc pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern VP_CompPortDesc* ahi(VP_CompPortDesc* p0);

    /// <summary>
    /// ahj takes and returns a PD_Color pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Color* ahj(PD_Color* p0);

    /// <summary>
    /// ahk takes and returns a PD_GraphicContext pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_GraphicContext* ahk(PD_GraphicContext* p0);

    /// <summary>
    /// ahl takes two PD_Camera pointers and returns one. It is the only extern over that type.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Camera* ahl(PD_Camera* p0, PD_Camera* p1);

    /// <summary>
    /// ahm takes two PD_Version pointers and returns one, without SpecialName. ais has the same
    /// types and carries the attribute.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Version* ahm(PD_Version* p0, PD_Version* p1);

    /// <summary>
    /// This ahn overload takes two PD_String pointers and returns one. Its other overload takes an
    /// sbyte pointer as the second argument.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_String* ahn(PD_String* p0, PD_String* p1);

    /// <summary>
    /// aho takes two PD_CmdStack pointers and returns one.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_CmdStack* aho(PD_CmdStack* p0, PD_CmdStack* p1);

    /// <summary>
    /// ahp takes two gw pointers and returns one.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern gw* ahp(gw* p0, gw* p1);

    /// <summary>
    /// ahq takes two gv pointers and returns one.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern gv* ahq(gv* p0, gv* p1);

    /// <summary>
    /// ahr takes a PD_Var pointer and returns a char pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern char* ahr(PD_Var* p0);

    /// <summary>
    /// ahs takes a VP_System pointer and a VP_Component pointer, and returns an int. aht takes the
    /// same pair plus a trailing byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int ahs(VP_System* p0, VP_Component* p1);

    /// <summary>
    /// aht takes a VP_System pointer, a VP_Component pointer and a byte, and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int aht(VP_System* p0, VP_Component* p1, byte p2);

    /// <summary>
    /// VP_compFindByName takes a char pointer and an ea pointer, and returns a VP_Component
    /// pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern VP_Component* VP_compFindByName(char* p0, ea* p1);

    /// <summary>
    /// ahu takes a VP_Component pointer and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte ahu(VP_Component* p0);

    /// <summary>
    /// VP_nestGetLevel takes a VP_Component pointer and returns a uint.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern uint VP_nestGetLevel(VP_Component* p0);

    /// <summary>
    /// ahv takes no arguments and returns an sbyte pointer. aja is the no-argument extern that
    /// returns a char pointer instead.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern sbyte* ahv();

    /// <summary>
    /// ahw takes a VP_Component pointer and returns an sbyte pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern sbyte* ahw(VP_Component* p0);

    /// <summary>
    /// PD_strcmp takes two sbyte pointers and returns an int, the 8-bit counterpart of PD_strcmpW.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int PD_strcmp(sbyte* p0, sbyte* p1);

    /// <summary>
    /// ahx takes a PD_VarArr pointer, two char pointers and an int, and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int ahx(PD_VarArr* p0, char* p1, char* p2, int p3);

    /// <summary>
    /// ahy takes a PD_Var pointer and a char pointer, and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int ahy(PD_Var* p0, char* p1);

    /// <summary>
    /// PD_removeControlCharsW takes a PD_StringW pointer and a char pointer, and returns an int.
    /// PD_addControlCharsW has the identical signature.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int PD_removeControlCharsW(PD_StringW* p0, char* p1);

    /// <summary>
    /// ahz takes a PD_PubArg pointer and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int ahz(PD_PubArg* p0);

    /// <summary>
    /// PD_str2TypeW takes a PD_Var pointer followed by a char pointer, and returns an int.
    /// PD_type2StrW takes the reverse order, a char** slot first and the PD_Var second.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int PD_str2TypeW(PD_Var* p0, char* p1);

    /// <summary>
    /// aia takes a PD_PubArg pointer and a char pointer, and returns an int. aib has the identical
    /// signature.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int aia(PD_PubArg* p0, char* p1);

    /// <summary>
    /// aib takes a PD_PubArg pointer and a char pointer, and returns an int, exactly like aia.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int aib(PD_PubArg* p0, char* p1);

    /// <summary>
    /// PD_copyPubArgArr takes two aw pointers and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int PD_copyPubArgArr(aw* p0, aw* p1);

    /// <summary>
    /// aic takes a PD_PubArg pointer and returns a char pointer. aid and aji have the identical
    /// signature.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern char* aic(PD_PubArg* p0);

    /// <summary>
    /// aid takes a PD_PubArg pointer and returns a char pointer, exactly like aic.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern char* aid(PD_PubArg* p0);

    /// <summary>
    /// The sbyte overload of aeu takes an 8-bit argument and returns PD_StringW*, like its char
    /// sibling.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_StringW* aeu(PD_StringW* p0, sbyte* p1);

    /// <summary>
    /// aie takes a PD_ProcessPort pointer followed by a uint, an int and a uint, and returns
    /// nothing. aij takes pointers to those same three types in the same order.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aie(PD_ProcessPort* p0, uint p1, int p2, uint p3);

    /// <summary>
    /// VP_compSetBreakpointUI takes a VP_Component pointer and two bytes, and returns an int. Both
    /// bytes are passed raw.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int VP_compSetBreakpointUI(VP_Component* p0, byte p1, byte p2);

    /// <summary>
    /// aif takes a PD_ProcessPort pointer and a byte, and returns nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aif(PD_ProcessPort* p0, byte p1);

    /// <summary>
    /// aig takes a PD_ProcessPort pointer, a char pointer, an int, a uint, an int and a PD_Var
    /// pointer, and returns nothing. aim takes the same slots, but as a PD_StringW and pointers to
    /// the int, uint and int values.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aig(PD_ProcessPort* p0, char* p1, int p2, uint p3, int p4, PD_Var* p5);

    /// <summary>
    /// The char overload of afn takes a PD_Var pointer and a char pointer, and returns a PD_Var
    /// pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Var* afn(PD_Var* p0, char* p1);

    /// <summary>
    /// aih takes a PD_ProcessPort pointer and a uint, and returns nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aih(PD_ProcessPort* p0, uint p1);

    /// <summary>
    /// aii takes a PD_ProcessPort pointer and returns nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aii(PD_ProcessPort* p0);

    /// <summary>
    /// aij takes a PD_ProcessPort pointer and uint, int and uint pointers, and returns nothing.
    /// These are the pointer counterparts of aie's by-value uint, int and uint.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aij(PD_ProcessPort* p0, uint* p1, int* p2, uint* p3);

    /// <summary>
    /// aik takes a PD_Var pointer and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int aik(PD_Var* p0);

    /// <summary>
    /// ail takes a PD_Var pointer, an int and an untyped pointer, and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int ail(PD_Var* p0, int p1, void* p2);

    /// <summary>
    /// PD_isEmptyStrW takes a char pointer and a byte, and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte PD_isEmptyStrW(char* p0, byte p1);

    /// <summary>
    /// aim takes a PD_ProcessPort pointer, a PD_StringW pointer, an int pointer, a uint pointer, an
    /// int pointer and a PD_Var pointer, and returns nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aim(PD_ProcessPort* p0, PD_StringW* p1, int* p2, uint* p3, int* p4, PD_Var* p5);

    /// <summary>
    /// ain takes a PD_ProcessPort pointer and returns a uint.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern uint ain(PD_ProcessPort* p0);

    /// <summary>
    /// VP_compFromHashKey takes a uint and a VP_Component** slot, and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int VP_compFromHashKey(uint p0, VP_Component** p1);

    /// <summary>
    /// The one-argument agq overload takes and returns a VP_Link pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern VP_Link* agq(VP_Link* p0);

    /// <summary>
    /// The one-argument agu overload takes and returns a PD_CompWinEvtCBStruct pointer, with
    /// SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_CompWinEvtCBStruct* agu(PD_CompWinEvtCBStruct* p0);

    /// <summary>
    /// aio takes and returns a PD_SCPBitmapEntry pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_SCPBitmapEntry* aio(PD_SCPBitmapEntry* p0);

    /// <summary>
    /// aip takes and returns a PD_SCPDataEntry pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_SCPDataEntry* aip(PD_SCPDataEntry* p0);

    /// <summary>
    /// aiq takes two PD_3DObject pointers and returns one, without SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DObject* aiq(PD_3DObject* p0, PD_3DObject* p1);

    /// <summary>
    /// air takes two PD_Persistable pointers and returns one, with SpecialName. It is the only
    /// extern over that type.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Persistable* air(PD_Persistable* p0, PD_Persistable* p1);

    /// <summary>
    /// The PD_String overload of acv takes a second PD_String and returns PD_String*, with
    /// SpecialName, the same types ahn takes without the attribute.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_String* acv(PD_String* p0, PD_String* p1);

    /// <summary>
    /// ais takes two PD_Version pointers and returns one, with SpecialName, the same types ahm
    /// takes without the attribute.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_Version* ais(PD_Version* p0, PD_Version* p1);

    /// <summary>
    /// ait takes and returns a PD_CompCaller pointer, with SpecialName. aiu takes the same type and
    /// returns nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_CompCaller* ait(PD_CompCaller* p0);

    /// <summary>
    /// aiu takes a PD_CompCaller pointer and returns nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aiu(PD_CompCaller* p0);

    /// <summary>
    /// aiv takes and returns a PD_2DGrid pointer, with SpecialName. aiy takes the same type and
    /// returns nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_2DGrid* aiv(PD_2DGrid* p0);

    /// <summary>
    /// aiw takes and returns a PD_3DObject pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_3DObject* aiw(PD_3DObject* p0);

    /// <summary>
    /// aix takes a PD_3DObject pointer and returns nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aix(PD_3DObject* p0);

    /// <summary>
    /// aiy takes a PD_2DGrid pointer and returns nothing.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aiy(PD_2DGrid* p0);

    /// <summary>
    /// VP_compDeleteCompProps takes an hu pointer and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int VP_compDeleteCompProps(hu* p0);

    /// <summary>
    /// aiz takes a char pointer, an hu pointer and a uint pointer, and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int aiz(char* p0, hu* p1, uint* p2);

    /// <summary>
    /// aja takes no arguments and returns a char pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern char* aja();

    /// <summary>
    /// VP_compGetCompProp takes a VP_Component pointer, an hu pointer and a char pointer, and
    /// returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int VP_compGetCompProp(VP_Component* p0, hu* p1, char* p2);

    /// <summary>
    /// ajb takes two PD_VarArr pointers and returns one.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_VarArr* ajb(PD_VarArr* p0, PD_VarArr* p1);

    /// <summary>
    /// ajc takes a PD_WForm pointer and returns an untyped pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void* ajc(PD_WForm* p0);

    /// <summary>
    /// PD_getWinFormList takes an iq pointer and returns an int. iq is also the record type that
    /// zz, aav and abd read or pass on.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int PD_getWinFormList(iq* p0);

    /// <summary>
    /// ajd takes a PD_WinFormDesc pointer and a PD_StringW pointer, and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int ajd(PD_WinFormDesc* p0, PD_StringW* p1);

    /// <summary>
    /// PD_getWinFormDesc takes a uint and returns a PD_WinFormDesc pointer. PD_getNumWindowDescs
    /// returns the same uint type, so the two combine without a cast.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_WinFormDesc* PD_getWinFormDesc(uint p0);

    /// <summary>
    /// PD_getNumWindowDescs takes no arguments and returns a uint.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern uint PD_getNumWindowDescs();

    /// <summary>
    /// The sbyte overload of ahn takes a PD_String pointer and an 8-bit argument, and returns
    /// PD_String*.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_String* ahn(PD_String* p0, sbyte* p1);

    /// <summary>
    /// aje takes a PD_PublicObjMesg pointer and returns nothing. ajf takes the same type and
    /// returns it, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aje(PD_PublicObjMesg* p0);

    /// <summary>
    /// ajf takes and returns a PD_PublicObjMesg pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_PublicObjMesg* ajf(PD_PublicObjMesg* p0);

    /// <summary>
    /// ajg takes a PD_PubArg pointer and returns a raw byte. ajk and ajn have the identical
    /// signature.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte ajg(PD_PubArg* p0);

    /// <summary>
    /// ajh takes a PD_PubArg pointer and returns an int. ajj has the identical signature.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int ajh(PD_PubArg* p0);

    /// <summary>
    /// aji takes a PD_PubArg pointer and returns a char pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern char* aji(PD_PubArg* p0);

    /// <summary>
    /// ajj takes a PD_PubArg pointer and returns an int, exactly like ajh.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int ajj(PD_PubArg* p0);

    /// <summary>
    /// ajk takes a PD_PubArg pointer and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte ajk(PD_PubArg* p0);

    /// <summary>
    /// ajl takes a char** slot, a PD_VarArr pointer and a char pointer, and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int ajl(char** p0, PD_VarArr* p1, char* p2);

    /// <summary>
    /// PD_addControlCharsW takes a PD_StringW pointer and a char pointer, and returns an int,
    /// exactly like PD_removeControlCharsW.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int PD_addControlCharsW(PD_StringW* p0, char* p1);

    /// <summary>
    /// ajm takes a char** slot and a PD_Var pointer, and returns an int, the same signature as
    /// PD_type2StrW.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int ajm(char** p0, PD_Var* p1);

    /// <summary>
    /// ajn takes a PD_PubArg pointer and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte ajn(PD_PubArg* p0);

    /// <summary>
    /// ajo takes a PD_PubArg pointer and returns an ap pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern ap* ajo(PD_PubArg* p0);

    /// <summary>
    /// PD_type2StrW takes a char** slot and a PD_Var pointer, and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int PD_type2StrW(char** p0, PD_Var* p1);

    /// <summary>
    /// ajp takes a PD_Var pointer and returns a PD_PubObjVar pointer.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_PubObjVar* ajp(PD_Var* p0);

    /// <summary>
    /// ajq takes two PD_WFormCmdWidgetDesc pointers and returns a raw byte.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern byte ajq(PD_WFormCmdWidgetDesc* p0, PD_WFormCmdWidgetDesc* p1);

    /// <summary>
    /// ajr takes and returns a PD_WFormCmdWidgetDesc pointer, with SpecialName.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Runtime.CompilerServices.SpecialName]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern PD_WFormCmdWidgetDesc* ajr(PD_WFormCmdWidgetDesc* p0);

    /// <summary>
    /// ajs takes an untyped pointer, a uint and a second untyped pointer, and returns an int.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern int ajs(void* p0, uint p1, void* p2);

    /// <summary>
    /// aey and aat take an ip or iq record, a uint count and flags, as ada does for PD_VarArr.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aey(ip* p0, uint p1, int p2, byte p3);

    /// <summary>
    /// zz passes its iq record here with 0u and 0. Unlike aey, which zm calls with 256u, 0 and 0,
    /// aat takes no trailing byte argument.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    unsafe public static extern void aat(iq* p0, uint p1, int p2);
}
