using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;
using Microsoft.VisualC;
#pragma warning disable 0626
/// Internal Class
partial class Module
{
    /// Return Type: void
    ///p0: void*
    [DllImport("obvafen.dll", EntryPoint="??3@YAXPAX@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void delete(void* p0) ;
    
    /// Return Type: PD_Memory*
    ///p0: PD_Memory*
    ///p1: uint
    [DllImport("obvafen.dll", EntryPoint="??0PD_Memory@@QAE@I@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Memory* cre(PD_Memory* p0, uint p1) ;
    
    /// Return Type: PD_String*
    ///p0: PD_String*
    ///p1: sbyte*
    [DllImport("obvafen.dll", EntryPoint="??0PD_String@@QAE@PBD@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_String* crf(PD_String* p0, sbyte* p1) ;
    
    /// Return Type: PD_StringW*
    ///p0: PD_StringW*
    ///p1: char*
    [DllImport("obvafen.dll", EntryPoint="??0PD_StringW@@QAE@PB_W@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_StringW* crg(PD_StringW* p0, char* p1) ;
    
    /// Return Type: void
    ///p0: PD_StringW*
    [DllImport("obvafen.dll", EntryPoint="??1PD_StringW@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void crh(PD_StringW* p0) ;
    
    /// Return Type: void
    ///p0: void*
    [DllImport("obvafen.dll", EntryPoint="??_FPD_String@@QAEXXZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cri(void* p0) ;
    
    /// Return Type: PD_Var*
    ///p0: PD_Var*
    ///p1: int
    ///p2: byte
    [DllImport("obvafen.dll", EntryPoint="??0PD_Var@@QAE@H_N@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Var* crj(PD_Var* p0, int p1, byte p2) ;
    
    /// Return Type: void
    ///p0: PD_Var*
    [DllImport("obvafen.dll", EntryPoint="??1PD_Var@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void crk(PD_Var* p0) ;
    
    /// Return Type: PD_VarArr*
    ///p0: PD_VarArr*
    ///p1: uint
    ///p2: int
    ///p3: _Bool
    [DllImport("obvafen.dll", EntryPoint="??0PD_VarArr@@QAE@IH_N@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_VarArr* crl(PD_VarArr* p0, uint p1, int p2, byte p3) ;
    
    /// Return Type: void
    ///p0: PD_PubArg*
    [DllImport("obvafen.dll", EntryPoint="??1PD_PubArg@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void crm(PD_PubArg* p0) ;
    
    /// Return Type: PD_Var*
    ///p0: PD_Var*
    ///p1: PD_Var*
    [DllImport("obvafen.dll", EntryPoint="??4PD_Var@@QAE_NABU0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Var* crn(PD_Var* p0, PD_Var* p1) ;
    
    /// Return Type: PD_StringW*
    ///p0: PD_StringW*
    ///p1: PD_StringW*
    [DllImport("obvafen.dll", EntryPoint="??4PD_StringW@@QAEAAU0@ABU0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_StringW* crg(PD_StringW* p0, PD_StringW* p1) ;
    
    /// Return Type: void
    ///p0: int
    [DllImport("obvafen.dll", EntryPoint="PD_setUserError")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern void PD_setUserError(int p0) ;
    
    /// Return Type: void
    ///p0: PD_DataPort*
    [DllImport("obvafen.dll", EntryPoint="??1PD_DataPort@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cro(PD_DataPort* p0) ;
    
    /// Return Type: void
    ///p0: PD_ProcessPort*
    [DllImport("obvafen.dll", EntryPoint="??1PD_ProcessPort@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void crp(PD_ProcessPort* p0) ;
    
    /// Return Type: void
    ///p0: PD_PubObjPort*
    [DllImport("obvafen.dll", EntryPoint="??1PD_PubObjPort@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void crq(PD_PubObjPort* p0) ;
    
    /// Return Type: void
    ///p0: PD_Component*
    [DllImport("obvafen.dll", EntryPoint="??1PD_Component@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void crr(PD_Component* p0) ;
    
    /// Return Type: void
    ///p0: PD_ProcessComponent*
    [DllImport("obvafen.dll", EntryPoint="??1PD_ProcessComponent@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void crs(PD_ProcessComponent* p0) ;
    
    /// Return Type: PD_StringW*
    ///p0: PD_StringW*
    ///p1: PD_StringW*
    [DllImport("obvafen.dll", EntryPoint="wcscat")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_StringW* crt(PD_StringW* p0, PD_StringW* p1) ;
    
    /// Return Type: void
    ///p0: PD_WForm*
    [DllImport("obvafen.dll", EntryPoint="??1PD_WForm@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cru(PD_WForm* p0) ;
    
    /// Return Type: void
    ///p0: PD_WidgetDesc*
    [DllImport("obvafen.dll", EntryPoint="??1PD_WidgetDesc@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void crv(PD_WidgetDesc* p0) ;
    
    /// Return Type: void
    ///p0: PD_CompArray*
    [DllImport("obvafen.dll", EntryPoint="??1PD_CompArray@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void crw(PD_CompArray* p0) ;
    
    /// Return Type: void
    ///p0: PD_CompLinkedList*
    [DllImport("obvafen.dll", EntryPoint="??1PD_CompLinkedList@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void crx(PD_CompLinkedList* p0) ;
    
    /// Return Type: int
    ///p0: int
    ///p1: sbyte*
    [DllImport("obvafen.dll", EntryPoint="PD_reportStatus")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_reportStatus(int p0, sbyte* p1, uint p2) ;
    
    /// Return Type: PD_ProcessComponent*
    ///p0: PD_ProcessComponent*
    ///p1: int
    [DllImport("obvafen.dll", EntryPoint="??4PD_ProcessComponent@@QAEAAV0@H@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_ProcessComponent* cry(PD_ProcessComponent* p0, int p1) ;
    
    /// Return Type: PD_PubObjPort*
    ///p0: PD_PubObjPort*
    [DllImport("obvafen.dll", EntryPoint="??4PD_PubObjPort@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_PubObjPort* crz(PD_PubObjPort* p0) ;
    
    /// Return Type: PD_ProcessPort*
    ///p0: PD_ProcessPort*
    [DllImport("obvafen.dll", EntryPoint="??4PD_ProcessPort@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_ProcessPort* csa(PD_ProcessPort* p0) ;
    
    /// Return Type: PD_DataPort*
    ///p0: PD_DataPort*
    [DllImport("obvafen.dll", EntryPoint="??4PD_DataPort@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_DataPort* csb(PD_DataPort* p0) ;
    
    /// Return Type: int
    ///p0: PD_Component*
    [DllImport("obvafen.dll", EntryPoint="PD_compCalcVerCode")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int csc(PD_Component* p0, uint p1) ;
    
    /// Return Type: void
    ///p0: PD_Version*
    [DllImport("obvafen.dll", EntryPoint="??1PD_Version@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void csd(PD_Version* p0) ;
    
    /// Return Type: void
    ///p0: PD_Component*
    ///p1: PD_Version*
    [DllImport("obvafen.dll", EntryPoint="?PD_compSetGlobalFormulaConstant@@YAXPAUPD_Component@@PAUPD_Vers" +
            "ion@@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cse(PD_Component* p0, PD_Version* p1) ;
    
    /// Return Type: PD_Version*
    ///p0: PD_Version*
    ///p1: PD_PubDescTable*
    [DllImport("obvafen.dll", EntryPoint="?PD_mostRecentPubDescTableVersion@@YAPAUPD_Version@@ABU1@PBUPD_Pub" +
            "DescTable@@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Version* PD_mostRecentPubDescTableVersion(PD_Version* p0, PD_PubDescTable* p1) ;
    
    /// Return Type: PD_ProcessComponent*
    ///p0: PD_ProcessComponent*
    ///p1: PD_ProcessComponent*
    [DllImport("obvafen.dll", EntryPoint="??4PD_ProcessComponent@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_ProcessComponent* csf(PD_ProcessComponent* p0, PD_ProcessComponent* p1) ;
    
    /// Return Type: _Bool
    ///p0: PD_ProcessComponent*
    ///p1: PD_ProcessComponent*
    [DllImport("obvafen.dll", EntryPoint="??8PD_ProcessComponent@@QBE_NABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte csg(PD_ProcessComponent* p0, PD_ProcessComponent* p1) ;
    
    /// Return Type: PD_Var*
    ///p0: PD_Var*
    ///p1: sbyte*
    [DllImport("obvafen.dll", EntryPoint="??4PD_Var@@QAE_NPBD@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Var* csh(PD_Var* p0, sbyte* p1) ;
    
    /// Return Type: PD_Var*
    ///p0: PD_Var*
    ///p1: int
    [DllImport("obvafen.dll", EntryPoint="??4PD_Var@@QAE_NH@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Var* csh(PD_Var* p0, int p1) ;
    
    /// Return Type: int
    ///p0: sbyte*
    ///p1: sbyte*
    [DllImport("obvafen.dll", EntryPoint="?PD_strcmp@@YAHPBD0@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_strcmp(sbyte* p0, sbyte* p1) ;
    
    /// Return Type: int
    ///p0: PD_Component*
    ///p1: sbyte*
    ///p2: void**
    [DllImport("obvafen.dll", EntryPoint="PD_compomentFullMemberLookup")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int csi(PD_Component* p0, sbyte* p1, void** p2) ;
    
    /// Return Type: _Bool
    ///p0: sbyte*
    ///p1: sbyte*
    ///p2: _Bool
    [DllImport("obvafen.dll", EntryPoint="?PD_strsEqual@@YA_NPBD0_N@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte PD_strsEqual(sbyte* p0, sbyte* p1, byte p2) ;
    
    /// Return Type: sbyte*
    ///p0: PD_String*
    [DllImport("obvafen.dll", EntryPoint="?csj@@YAPBDPBUPD_String@@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe sbyte* csj(PD_String* p0) ;
    
    /// Return Type: int
    ///p0: PD_ProcessComponent*
    ///p1: PD_PublicObjMesg*
    [DllImport("obvafen.dll", EntryPoint="PD_procCompGetMsgAndPublicArgs")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int csk(PD_ProcessComponent* p0, PD_PublicObjMesg* p1) ;
    
    /// Return Type: PD_Var*
    ///p0: PD_Var*
    ///p1: PD_Var*
    [DllImport("obvafen.dll", EntryPoint="??4PD_Var@@QAE_NABU0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Var* csh(PD_Var* p0, PD_Var* p1) ;
    
    /// Return Type: PD_PubArg*
    ///p0: PD_PubArg*
    ///p1: PD_PubArg*
    [DllImport("obvafen.dll", EntryPoint="??4PD_PubArg@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_PubArg* csl(PD_PubArg* p0, PD_PubArg* p1) ;
    
    /// Return Type: PD_ProcessPortCnx*
    ///p0: PD_ProcessPortCnx*
    ///p1: PD_ProcessPortCnx*
    [DllImport("obvafen.dll", EntryPoint="??4PD_ProcessPortCnx@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_ProcessPortCnx* csm(PD_ProcessPortCnx* p0, PD_ProcessPortCnx* p1) ;
    
    /// Return Type: PD_WinUIProperty*
    ///p0: PD_WinUIProperty*
    ///p1: PD_WinUIProperty*
    [DllImport("obvafen.dll", EntryPoint="??4PD_WinUIProperty@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_WinUIProperty* csn(PD_WinUIProperty* p0, PD_WinUIProperty* p1) ;
    
    /// Return Type: PD_WidgetDesc*
    ///p0: PD_WidgetDesc*
    ///p1: PD_WidgetDesc*
    [DllImport("obvafen.dll", EntryPoint="??4PD_WidgetDesc@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_WidgetDesc* cso(PD_WidgetDesc* p0, PD_WidgetDesc* p1) ;
    
    /// Return Type: CompAppIntRegTok*
    ///p0: CompAppIntRegTok*
    ///p1: CompAppIntRegTok*
    [DllImport("obvafen.dll", EntryPoint="??4CompAppIntRegTok@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe CompAppIntRegTok* csp(CompAppIntRegTok* p0, CompAppIntRegTok* p1) ;
    
    /// Return Type: void
    ///p0: CompAppIntRegTok*
    [DllImport("obvafen.dll", EntryPoint="??0CompAppIntRegTok@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void csq(CompAppIntRegTok* p0) ;
    
    /// Return Type: PD_DataPortCnx*
    ///p0: PD_DataPortCnx*
    ///p1: PD_DataPortCnx*
    [DllImport("obvafen.dll", EntryPoint="??4PD_DataPortCnx@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_DataPortCnx* csr(PD_DataPortCnx* p0, PD_DataPortCnx* p1) ;
    
    /// Return Type: _Bool
    ///p0: PD_Var*
    ///p1: PD_Var*
    [DllImport("obvafen.dll", EntryPoint="?PD_isEqualTypes@@YA_NABVPD_Var@@0@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte css(PD_Var* p0, PD_Var* p1) ;
    
    /// Return Type: sbyte*
    ///p0: unsigned int
    ///p1: unsigned int
    [DllImport("obvafen.dll", EntryPoint="?PD_msg@@YAPBDII@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe sbyte* PD_msg(uint p0, uint p1) ;
    
    /// Return Type: _Bool
    ///p0: PD_StringW*
    ///p1: PD_StringW*
    [DllImport("obvafen.dll", EntryPoint="?PD_strsEqualW@@YA_NPB_W0_N@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte cst(PD_StringW* p0, PD_StringW* p1) ;
    
    /// Return Type: PD_PubArg*
    ///p0: PD_PubArg*
    ///p1: PD_PubArg*
    [DllImport("obvafen.dll", EntryPoint="??4PD_PubArg@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_PubArg* csu(PD_PubArg* p0, PD_PubArg* p1) ;
    
    /// Return Type: _Bool
    ///p0: PD_PubArg*
    ///p1: PD_PubArg*
    [DllImport("obvafen.dll", EntryPoint="??8PD_PubArg@@QAE_NABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte csv(PD_PubArg* p0, PD_PubArg* p1) ;
    
    /// Return Type: _Bool
    ///p0: PD_ProcessPortCnx*
    ///p1: PD_ProcessPortCnx*
    [DllImport("obvafen.dll", EntryPoint="??8PD_ProcessPortCnx@@QAE_NABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte csw(PD_ProcessPortCnx* p0, PD_ProcessPortCnx* p1) ;
    
    /// Return Type: _Bool
    ///p0: PD_WinUIProperty*
    ///p1: PD_WinUIProperty*
    [DllImport("obvafen.dll", EntryPoint="??8PD_WinUIProperty@@QAE_NABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte csx(PD_WinUIProperty* p0, PD_WinUIProperty* p1) ;
    
    /// Return Type: _Bool
    ///p0: PD_WidgetDesc*
    ///p1: PD_WidgetDesc*
    [DllImport("obvafen.dll", EntryPoint="??8PD_WidgetDesc@@QAE_NABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte csy(PD_WidgetDesc* p0, PD_WidgetDesc* p1) ;
    
    /// Return Type: _Bool
    ///p0: CompAppIntRegTok*
    ///p1: CompAppIntRegTok*
    [DllImport("obvafen.dll", EntryPoint="??8CompAppIntRegTok@@QAE_NABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte csz(CompAppIntRegTok* p0, CompAppIntRegTok* p1) ;
    
    /// Return Type: _Bool
    ///p0: PD_DataPortCnx*
    ///p1: PD_DataPortCnx*
    [DllImport("obvafen.dll", EntryPoint="??8PD_DataPortCnx@@QAE_NABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte cta(PD_DataPortCnx* p0, PD_DataPortCnx* p1) ;
    
    /// Return Type: void*
    ///p0: unsigned int
    [DllImport("obvafen.dll", EntryPoint="??2@YAPAXI@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void* ctb(uint p0) ;
    
    /// Return Type: PD_WFormCmdWidgetDesc*
    ///p0: PD_WFormCmdWidgetDesc*
    ///p1: PD_WFormCmdWidgetDesc*
    [DllImport("obvafen.dll", EntryPoint="??4PD_WFormCmdWidgetDesc@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_WFormCmdWidgetDesc* ctc(PD_WFormCmdWidgetDesc* p0, PD_WFormCmdWidgetDesc* p1) ;
    
    /// Return Type: void*
    ///p0: unsigned int
    [DllImport("msvcrt.dll", EntryPoint="??2@YAPAXI@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void* @new(uint p0) ;
    
    /// Return Type: void*
    ///p0: void*
    ///p1: void*
    ///p2: uint
    [DllImport("msvcrt.dll", EntryPoint="memmove")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void* memmove(void* p0, void* p1, uint p2) ;
    
    /// Return Type: PD_PubArg*
    ///p0: PD_PubArg*
    [DllImport("obvafen.dll", EntryPoint="??0PD_PubArg@@QAE@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_PubArg* csu(PD_PubArg* p0) ;
    
    /// Return Type: PD_DataPortCnx*
    ///p0: PD_DataPortCnx*
    [DllImport("obvafen.dll", EntryPoint="??0PD_DataPortCnx@@QAE@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_DataPortCnx* ctd(PD_DataPortCnx* p0) ;
    
    /// Return Type: PD_ProcessPortCnx*
    ///p0: PD_ProcessPortCnx*
    [DllImport("obvafen.dll", EntryPoint="??0PD_ProcessPortCnx@@QAE@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_ProcessPortCnx* cte(PD_ProcessPortCnx* p0) ;
    
    /// Return Type: PD_WidgetDesc*
    ///p0: PD_WidgetDesc*
    [DllImport("obvafen.dll", EntryPoint="??0PD_WidgetDesc@@QAE@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_WidgetDesc* ctf(PD_WidgetDesc* p0) ;
    
    /// Return Type: int
    ///p0: PD_Component*
    ///p1: sbyte*
    ///p2: void**
    [DllImport("obvafen.dll", EntryPoint="PD_compomentLookup")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int ctg(PD_Component* p0, sbyte* p1, void** p2) ;
    
    /// Return Type: int
    ///p0: PD_ProcessComponent*
    ///p1: al*
    [DllImport("obvafen.dll", EntryPoint="PD_procCompBlockMsgs")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cth(PD_ProcessComponent* p0, al* p1) ;
    
    /// Return Type: int
    ///p0: PD_ProcessComponent*
    ///p1: al*
    [DllImport("obvafen.dll", EntryPoint="PD_procCompUnblockMsgs")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cti(PD_ProcessComponent* p0, al* p1) ;
    
    /// Return Type: int
    ///p0: PD_ProcessComponent*
    [DllImport("obvafen.dll", EntryPoint="PD_procCompCancelMsgs")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int ctj(PD_ProcessComponent* p0) ;
    
    /// Return Type: int
    ///p0: PD_ProcessComponent*
    ///p1: unsigned int
    ///p2: PD_DataPropCtrl*
    [DllImport("obvafen.dll", EntryPoint="PD_procCompBlockMsgGrp")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int ctk(PD_ProcessComponent* p0, uint p1, PD_DataPropCtrl* p2) ;
    
    /// Return Type: _Bool
    ///p0: PD_ProcessComponent*
    [DllImport("obvafen.dll", EntryPoint="PD_procCompIsMsgSvcsSuspended")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte ctl(PD_ProcessComponent* p0) ;
    
    /// Return Type: int
    ///p0: PD_Component*
    [DllImport("obvafen.dll", EntryPoint="?PD_compStartVariables@@YAHPAUPD_Component@@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int ctm(PD_Component* p0) ;
    
    /// Return Type: int
    ///p0: PD_Component*
    [DllImport("obvafen.dll", EntryPoint="?PD_compEndVariables@@YAHPAUPD_Component@@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int ctn(PD_Component* p0) ;
    
    /// Return Type: CompAppIntRegTok*
    ///p0: CompAppIntRegTok*
    [DllImport("obvafen.dll", EntryPoint="??0CompAppIntRegTok@@QAE@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe CompAppIntRegTok* bgb(CompAppIntRegTok* p0) ;
    
    /// Return Type: PD_Var*
    ///p0: PD_Var*
    ///p1: sbyte*
    ///p2: _Bool
    [DllImport("obvafen.dll", EntryPoint="??4PD_Var@@QAE_NPBD_N@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Var* crn(PD_Var* p0, sbyte* p1, byte p2) ;
    
    /// Return Type: PD_Persistable*
    ///p0: PD_Persistable*
    ///p1: PD_Persistable*
    [DllImport("obvafen.dll", EntryPoint="??4PD_Persistable@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Persistable* cto(PD_Persistable* p0, PD_Persistable* p1) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: _Bool
    [DllImport("obvafen.dll", EntryPoint="PD_netSystemAppSendKeys")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netSystemAppSendKeys(char* p0, byte p1) ;
    
    /// Return Type: void
    ///p0: int
    [DllImport("obvafen.dll", EntryPoint="PD_winSleep")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern void PD_winSleep(int p0) ;
    
    /// Return Type: size_t->unsigned int
    ///p0: wchar_t*
    [DllImport("msvcrt.dll", EntryPoint="wcslen")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe uint wcslen(char* p0) ;
    
    /// Return Type: _Bool
    ///p0: PD_WinKeyInputW*
    [DllImport("obvafen.dll", EntryPoint="PD_winSendKeyInputW")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe bool PD_winSendKeyInputW(PD_WinKeyInputW* p0) ;
    
    /// Return Type: _Bool
    ///p0: int
    [DllImport("obvafen.dll", EntryPoint="PD_winSendVirtualKeyUp")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern bool PD_winSendVirtualKeyUp(int p0) ;
    
    /// Return Type: _Bool
    ///p0: int
    [DllImport("obvafen.dll", EntryPoint="PD_winSendVirtualKeyDown")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern bool PD_winSendVirtualKeyDown(int p0) ;
    
    /// Return Type: void
    ///p0: CompAppIntRegTok*
    [DllImport("obvafen.dll", EntryPoint="??1CompAppIntRegTok@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void ctp(CompAppIntRegTok* p0) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    [DllImport("msvcrt.dll", EntryPoint="swscanf")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int ctq(char* p0, ef* p1) ;
    
    /// Return Type: int
    ///p0: PD_DataPort*
    [DllImport("obvafen.dll", EntryPoint="PD_classObjPortInterfaceTest")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int ctr(PD_DataPort* p0) ;
    
    /// Return Type: wchar_t*
    ///p0: PD_Component*
    [DllImport("obvafen.dll", EntryPoint="?PD_compTypeName@@YAPA_WPAUPD_Component@@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe char* cts(PD_Component* p0) ;
    
    /// Return Type: void
    ///p0: int
    [DllImport("obvafen.dll", EntryPoint="PD_winSetKeyboardFocus")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern void PD_winSetKeyboardFocus(int p0) ;
    
    /// Return Type: _Bool
    ///p0: int
    ///p1: int
    ///p2: int*
    ///p3: sbyte*
    ///p5: _Bool
    [DllImport("obvafen.dll", EntryPoint="PD_winGetWinFromPoint")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe bool PD_winGetWinFromPoint(int p0, int p1, int* p2, sbyte* p3, int p4, bool p5) ;
    
    /// Return Type: void
    ///p0: PD_WinAppTravCallback*
    [DllImport("obvafen.dll", EntryPoint="PD_winAppTraverse")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void PD_winAppTraverse(PD_WinAppTravCallback* p0) ;
    
    /// Return Type: int
    ///p0: PD_PublicClass*
    ///p1: wchar_t*
    ///p2: wchar_t*
    ///p3: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_compToolsGetCompIndContFromName")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_compToolsGetCompIndContFromName(PD_PublicClass* p0, char* p1, char* p2, char* p3, y** p4) ;
    
    /// Return Type: _Bool
    ///p0: int
    ///p1: sbyte*
    ///p2: int
    [DllImport("obvafen.dll", EntryPoint="PD_winGetTitleFromPid")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe bool PD_winGetTitleFromPid(int p0, sbyte* p1, int p2) ;
    
    /// Return Type: int
    ///p0: sbyte*
    ///p1: _Bool
    [DllImport("obvafen.dll", EntryPoint="PD_winGetPIDFromTitle")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_winGetPIDFromTitle(sbyte* p0, bool p1) ;
    
    /// Return Type: PD_Var*
    ///p0: PD_Var*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="??4PD_Var@@QAE_NPB_W@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Var* csh(PD_Var* p0, char* p1) ;
    
    /// Return Type: int
    [DllImport("obvafen.dll", EntryPoint="PD_winGetForegroundWindowPid")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern int PD_winGetForegroundWindowPid() ;
    
    /// Return Type: PD_StringW*
    ///p0: PD_StringW*
    ///p1: sbyte*
    [DllImport("obvafen.dll", EntryPoint="?dwt@@YAPAUPD_StringW@@PAU1@PBD@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_StringW* crt(PD_StringW* p0, sbyte* p1) ;
    
    /// Return Type: _Bool
    ///p0: sbyte*
    ///p1: int
    [DllImport("obvafen.dll", EntryPoint="PD_winGetForegroundWindowText")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe bool PD_winGetForegroundWindowText(sbyte* p0, int p1) ;
    
    /// Return Type: _Bool
    ///p0: int
    ///p1: int*
    ///p2: int*
    ///p3: int*
    ///p4: int*
    ///p5: int*
    ///p6: int*
    [DllImport("obvafen.dll", EntryPoint="PD_winGetWinInfo")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe bool PD_winGetWinInfo(int p0, int* p1, int* p2, int* p3, int* p4, int* p5, int* p6) ;
    
    /// Return Type: _Bool
    ///p0: sbyte*
    ///p1: int*
    ///p2: int*
    ///p3: int*
    ///p4: int*
    ///p5: int*
    ///p6: int*
    [DllImport("obvafen.dll", EntryPoint="?PD_winGetWinInfo@@YA_NPBDPAH111111@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe bool PD_winGetWinInfo(sbyte* p0, int* p1, int* p2, int* p3, int* p4, int* p5, int* p6) ;
    
    ///p0: int
    [DllImport("obvafen.dll", EntryPoint="PD_winIsVisible")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern bool PD_winIsVisible(int p0) ;
    
    ///p0: sbyte*
    [DllImport("obvafen.dll", EntryPoint="?PD_winIsVisible@@YA_NPBD@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe bool PD_winIsVisible(sbyte* p0) ;
    
    /// Return Type: _Bool
    ///p0: int
    ///p1: int
    ///p2: int
    ///p3: _Bool
    ///p4: int
    [DllImport("obvafen.dll", EntryPoint="PD_winSendMouseInput")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern bool PD_winSendMouseInput(int p0, int p1, int p2, bool p3, int p4) ;
    
    /// Return Type: int
    ///p0: int*
    ///p1: int*
    [DllImport("obvafen.dll", EntryPoint="PD_netSystemGetScreenSize")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netSystemGetScreenSize(int* p0, int* p1) ;
    
    /// Return Type: _Bool
    ///p0: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?PD_compStrToBool@@YA_NPB_W@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte PD_compStrToBool(char* p0) ;
    
    /// Return Type: int
    ///p0: int
    [DllImport("obvafen.dll", EntryPoint="PD_netSystemAppActivateByPID")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern int PD_netSystemAppActivateByPID(int p0) ;
    
    /// Return Type: _Bool
    ///p0: int
    ///p1: int
    [DllImport("obvafen.dll", EntryPoint="?PD_winSetWindowLocation@@YA_NHH@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern bool ctt(int p0, int p1) ;
    
    /// Return Type: _Bool
    ///p0: int
    ///p1: int
    [DllImport("obvafen.dll", EntryPoint="PD_winSetWindowSize")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern bool ctu(int p0, int p1) ;
    
    /// Return Type: int
    ///p0: PD_Var*
    [DllImport("obvafen.dll", EntryPoint="??1PD_Var@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int ctv(PD_Var* p0) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_netSystemAppActivateByWindowTitle")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netSystemAppActivateByWindowTitle(char* p0) ;
    
    /// Return Type: _Bool
    ///p0: sbyte*
    ///p1: int
    [DllImport("obvafen.dll", EntryPoint="?PD_winSetWindowTitle@@YA_NPBDH@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe bool ctw(sbyte* p0, int p1) ;
    
    /// Return Type: _Bool
    ///p0: sbyte*
    ///p1: int
    [DllImport("obvafen.dll", EntryPoint="?PD_winSetWindowState@@YA_NPBDH@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe bool ctx(sbyte* p0, int p1) ;
    
    /// Return Type: PD_String*
    ///p0: PD_String*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?cty@@YAPAUPD_String@@PAU1@PB_W@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_String* cty(PD_String* p0, char* p1) ;
    
    /// Return Type: PD_Var*
    ///p0: PD_Var*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?cxq@@YAPAUPD_Var@@PAU1@PB_W@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Var* cxq(PD_Var* p0, char* p1) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: int
    ///p2: _Bool
    ///p3: int
    ///p4: int*
    [DllImport("obvafen.dll", EntryPoint="PD_netSystemStartApplication")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netSystemStartApplication(char* p0, int p1, byte p2, int p3, int* p4) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?PD_strcmpW@@YAHPB_W0@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_strcmpW(char* p0, char* p1) ;
    
    /// Return Type: PD_StringW*
    ///p0: PD_StringW*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?ctz@@YAPAUPD_StringW@@PAU1@PB_W@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_StringW* ctz(PD_StringW* p0, char* p1) ;
    
    /// Return Type: PD_StringW*
    ///p0: PD_StringW*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?crt@@YAPAUPD_StringW@@PAU1@PB_W@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_StringW* crt(PD_StringW* p0, char* p1) ;
    
    /// Return Type: int
    ///p0: PD_StringW*
    ///p1: wchar_t*
    ///p2: signed char
    ///p3: signed char
    ///p4: int
    ///p5: int
    [DllImport("obvafen.dll", EntryPoint="?PD_stripPaddedCharsW@@YAHPAUPD_StringW@@PB_WCCJJ@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_stripPaddedCharsW(PD_StringW* p0, char* p1, sbyte p2, sbyte p3, int p4, int p5) ;
    
    /// Return Type: int
    ///p0: PD_PublicClass*
    ///p1: wchar_t*
    ///p2: wchar_t*
    ///p3: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_classFactoryObjRegister")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cua(PD_PublicClass* p0, char* p1, char* p2, char* p3) ;
    
    /// Return Type: _Bool
    ///p0: wchar_t*
    ///p1: _Bool
    [DllImport("obvafen.dll", EntryPoint="?PD_isEmptyStrW@@YA_NPB_W_N@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte PD_isEmptyStrW(char* p0, byte p1) ;
    
    /// Return Type: wchar_t*
    ///p0: PD_StringW*
    [DllImport("obvafen.dll", EntryPoint="??6@YAPB_WABUPD_StringW@@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe char* cub(PD_StringW* p0) ;
    
    /// Return Type: wchar_t*
    ///p0: PD_Var*
    [DllImport("obvafen.dll", EntryPoint="??oPD_Var@@QAEPA_WXZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe char* cuc(PD_Var* p0) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_netOdbcGetTablePrimaryKeys")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cud(char* p0, char* p1, af* p2) ;
    
    /// Return Type: void
    ///p0: PD_String*
    [DllImport("obvafen.dll", EntryPoint="??1PD_String@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cue(PD_String* p0) ;
    
    /// Return Type: _Bool
    ///p0: PD_WFormCmdWidgetDesc*
    ///p1: PD_WFormCmdWidgetDesc*
    [DllImport("obvafen.dll", EntryPoint="??8PD_WFormCmdWidgetDesc@@QAE_NABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte cuf(PD_WFormCmdWidgetDesc* p0, PD_WFormCmdWidgetDesc* p1) ;
    
    /// Return Type: PD_WFormCmdWidgetDesc*
    ///p0: PD_WFormCmdWidgetDesc*
    [DllImport("obvafen.dll", EntryPoint="??0PD_WFormCmdWidgetDesc@@QAE@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_WFormCmdWidgetDesc* cug(PD_WFormCmdWidgetDesc* p0) ;
    
    /// Return Type: void
    ///p0: PD_BaseReporter*
    [DllImport("obvafen.dll", EntryPoint="??1PD_BaseReporter@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cuh(PD_BaseReporter* p0) ;
    
    /// Return Type: PD_String*
    ///p0: PD_String*
    ///p1: sbyte*
    [DllImport("obvafen.dll", EntryPoint="?cty@@YAPAUPD_String@@PAU1@PBD@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_String* cty(PD_String* p0, sbyte* p1) ;
    
    /// Return Type: PD_DbField*
    ///p0: PD_DbField*
    ///p1: PD_DbField*
    [DllImport("obvafen.dll", EntryPoint="??4PD_DbField@@QAEAAU0@ABU0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_DbField* cui(PD_DbField* p0, PD_DbField* p1) ;
    
    /// Return Type: void
    ///p0: PD_DbField*
    [DllImport("obvafen.dll", EntryPoint="??1PD_DbField@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cuj(PD_DbField* p0) ;
    
    /// Return Type: PD_DbField*
    ///p0: PD_DbField*
    ///p1: PD_DbField*
    [DllImport("obvafen.dll", EntryPoint="??4PD_DbField@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_DbField* cuk(PD_DbField* p0, PD_DbField* p1) ;
    
    /// Return Type: _Bool
    ///p0: PD_DbField*
    ///p1: PD_DbField*
    [DllImport("obvafen.dll", EntryPoint="??8PD_DbField@@QAE_NABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte cul(PD_DbField* p0, PD_DbField* p1) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: hu*
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBGetFields")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOleDBGetFields(char* p0, char* p1, hu* p2) ;
    
    /// Return Type: int
    ///p0: PD_PublicClass*
    ///p1: wchar_t*
    ///p2: wchar_t*
    ///p3: wchar_t*
    ///p4: wchar_t*
    ///p5: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBInsertRecord")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cum(PD_PublicClass* p0, char* p1, char* p2, char* p3, char* p4, char* p5) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBGetTableNames")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOleDBGetTableNames(char* p0, af* p1) ;
    
    /// Return Type: int
    ///p0: PD_PublicClass*
    ///p1: wchar_t*
    ///p2: wchar_t*
    ///p3: wchar_t*
    ///p4: wchar_t*
    ///p5: wchar_t*
    ///p6: wchar_t*
    ///p7: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBUpdateRecord")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cun(PD_PublicClass* p0, char* p1, char* p2, char* p3, char* p4, char* p5, char* p6, char* p7) ;
    
    /// Return Type: PD_DbField*
    ///p0: PD_DbField*
    [DllImport("obvafen.dll", EntryPoint="??0PD_DbField@@QAE@ABU0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_DbField* cuk(PD_DbField* p0) ;
    
    /// Return Type: PD_String*
    ///p0: PD_String*
    ///p1: PD_String*
    [DllImport("obvafen.dll", EntryPoint="?cty@@YAPAUPD_String@@PAU1@ABU1@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_String* cty(PD_String* p0, PD_String* p1) ;
    
    /// Return Type: PD_PublicClass*
    ///p0: PD_PublicClass*
    ///p1: PD_PublicClass*
    [DllImport("obvafen.dll", EntryPoint="??4PD_PublicClass@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_PublicClass* cuo(PD_PublicClass* p0, PD_PublicClass* p1) ;
    
    /// Return Type: _Bool
    ///p0: PD_String*
    ///p1: PD_String*
    [DllImport("obvafen.dll", EntryPoint="?PD_strsEqual@@YA_NPAUPD_String@@0@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte cup(PD_String* p0, PD_String* p1) ;
    
    /// Return Type: _Bool
    ///p0: PD_PublicClass*
    ///p1: PD_PublicClass*
    [DllImport("obvafen.dll", EntryPoint="??8PD_PublicClass@@QAE_NABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte cuq(PD_PublicClass* p0, PD_PublicClass* p1) ;
    
    /// Return Type: PD_StringW*
    ///p0: PD_StringW*
    ///p1: PD_StringW*
    [DllImport("obvafen.dll", EntryPoint="?ctz@@YAPAUPD_StringW@@PAU1@ABU1@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_StringW* ctz(PD_StringW* p0, PD_StringW* p1) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBGetPrimaryKeyFields")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOleDBGetPrimaryKeyFields(char* p0, char* p1, af* p2) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: wchar_t*
    ///p3: wchar_t*
    ///p4: wchar_t*
    ///p5: _Bool
    [DllImport("obvafen.dll", EntryPoint="PD_WFUtilsSetDynamicPropertyValue")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_WFUtilsSetDynamicPropertyValue(char* p0, char* p1, char* p2, char* p3, char* p4, byte p5) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_WFUtilsClearWidgetItemLists")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_WFUtilsClearWidgetItemLists(char* p0, char* p1) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p3: signed char
    ///p4: signed char
    ///p5: _Bool
    ///p6: _Bool
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBGetTableColumnNames")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cur(char* p0, char* p1, af* p2, sbyte p3, sbyte p4, byte p5, byte p6) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: wchar_t*
    ///p3: wchar_t*
    ///p4: unsigned int
    ///p5: int*
    ///p6: unsigned int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBGetNewUID")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOleDBGetNewUID(char* p0, char* p1, char* p2, char* p3, uint p4, int* p5, uint* p6) ;
    
    /// Return Type: PD_WForm*
    ///p0: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?PD_getWinForm@@YAPAUPD_WForm@@PB_W@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_WForm* PD_getWinForm(char* p0) ;
    
    /// Return Type: _Bool
    ///p0: sbyte*
    ///p1: sbyte*
    ///p2: sbyte*
    [DllImport("obvafen.dll", EntryPoint="?PD_accessReportCreateHTML@@YA_NPBD00@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe bool PD_accessReportCreateHTML(sbyte* p0, sbyte* p1, sbyte* p2) ;
    
    /// Return Type: _Bool
    ///p0: sbyte*
    [DllImport("obvafen.dll", EntryPoint="?PD_fileIsValidWriteTarget@@YA_NPBD@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte PD_fileIsValidWriteTarget(sbyte* p0) ;
    
    /// Return Type: _Bool
    ///p0: sbyte*
    ///p1: sbyte*
    [DllImport("obvafen.dll", EntryPoint="?PD_accessReportPrint@@YA_NPBD0@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe bool PD_accessReportPrint(sbyte* p0, sbyte* p1) ;
    
    /// Return Type: _Bool
    ///p0: sbyte*
    ///p1: sbyte*
    [DllImport("obvafen.dll", EntryPoint="?PD_accessReportRun@@YA_NPBD0@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe bool PD_accessReportRun(sbyte* p0, sbyte* p1) ;
    
    /// Return Type: void
    ///p0: void*
    [DllImport("msvcrt.dll", EntryPoint="free")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void free(void* p0) ;
    
    /// Return Type: PD_StringW*
    ///p0: PD_StringW*
    ///p1: sbyte*
    [DllImport("obvafen.dll", EntryPoint="?crg@@YAPAUPD_StringW@@PAU1@PBD@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_StringW* crg(PD_StringW* p0, sbyte* p1) ;
    
    /// Return Type: _Bool
    ///p0: sbyte*
    ///p1: sbyte***
    ///p2: int*
    [DllImport("obvafen.dll", EntryPoint="PD_reportGetReportNames")]
    [SuppressUnmanagedCodeSecurity()]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe bool PD_reportGetReportNames(sbyte* p0, sbyte*** p1, int* p2) ;
    
    /// Return Type: _Bool
    ///p0: sbyte*
    ///p1: _Bool
    [DllImport("obvafen.dll", EntryPoint="?PD_isEmptyStr@@YA_NPBD_N@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte PD_isEmptyStr(sbyte* p0, byte p1) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: int*
    ///p3: unsigned int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBGetNumRecords")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOleDBGetNumRecords(char* p0, char* p1, int* p2, uint* p3) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: unsigned int
    ///p3: _Bool
    ///p4: int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBGetRecord")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOleDBGetRecord(char* p0, char* p1, uint p2, byte p3, int* p4, PD_StringW* p5, PD_StringW* p6) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: _Bool
    ///p3: int*
    ///p5: unsigned int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBExecReader")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOleDBExecReader(char* p0, char* p1, byte p2, int* p3, PD_StringW* p4, uint* p5, PD_StringW* p6) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBExecScalar")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOleDBExecScalar(char* p0, char* p1, int* p2, PD_StringW* p3) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBExecCmd")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOleDBExecCmd(char* p0, char* p1, int* p2) ;
    
    /// Return Type: void
    ///p0: int
    [DllImport("obvafen.dll", EntryPoint="PD_DBGetDataTypeName")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void PD_DBGetDataTypeName(int p0, PD_StringW* p1) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: void*
    ///p2: wchar_t*
    ///p3: wchar_t*
    ///p4: wchar_t*
    ///p5: int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBUpdateDataGrid")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOleDBUpdateDataGrid(char* p0, void* p1, char* p2, char* p3, char* p4, int* p5) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: void*
    ///p2: wchar_t*
    ///p3: wchar_t*
    ///p4: wchar_t*
    ///p5: int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBFillDataGrid")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOleDBFillDataGrid(char* p0, void* p1, char* p2, char* p3, char* p4, int* p5) ;
    
    /// Return Type: void*
    ///p0: PD_WForm*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_getWinUIWidget")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void* cus(PD_WForm* p0, char* p1) ;
    
    /// Return Type: int
    ///p0: PD_PublicClass*
    ///p1: wchar_t*
    ///p2: wchar_t*
    ///p3: wchar_t*
    ///p4: wchar_t*
    ///p5: wchar_t*
    ///p6: PD_WForm**
    [DllImport("obvafen.dll", EntryPoint="PD_compToolsGetFormAndVerifyWidget")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_compToolsGetFormAndVerifyWidget(PD_PublicClass* p0, char* p1, char* p2, char* p3, char* p4, char* p5, PD_WForm** p6, hx* p7) ;
    
    /// Return Type: wchar_t*
    ///p0: wchar_t*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?wcsstr@@YAPA_WPB_W0@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe char* wcsstr(char* p0, char* p1) ;
    
    /// Return Type: wchar_t*
    ///p0: PD_StringW*
    [DllImport("obvafen.dll", EntryPoint="??DPD_StringW@@QBEPB_WXZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe char* cut(PD_StringW* p0) ;
    
    /// Return Type: void
    ///p0: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?PD_strToUpperW@@YAXPA_W@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void PD_strToUpperW(char* p0) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: hu*
    [DllImport("obvafen.dll", EntryPoint="PD_netOdbcGetFields")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOdbcGetFields(char* p0, char* p1, hu* p2) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: _Bool
    [DllImport("obvafen.dll", EntryPoint="PD_netOdbcGetTableNames")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOdbcGetTableNames(char* p0, byte p1, af* p2) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_netOdbcGetPrimaryKeyFields")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOdbcGetPrimaryKeyFields(char* p0, char* p1, af* p2) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: wchar_t*
    ///p3: wchar_t*
    ///p4: unsigned int
    ///p5: int*
    ///p6: unsigned int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOdbcGetNewUID")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOdbcGetNewUID(char* p0, char* p1, char* p2, char* p3, uint p4, int* p5, uint* p6) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: int*
    ///p3: unsigned int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOdbcGetNumRecords")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOdbcGetNumRecords(char* p0, char* p1, int* p2, uint* p3) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: unsigned int
    ///p3: _Bool
    ///p4: int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOdbcGetRecord")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOdbcGetRecord(char* p0, char* p1, uint p2, byte p3, int* p4, PD_StringW* p5, PD_StringW* p6) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: _Bool
    ///p3: int*
    ///p5: unsigned int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOdbcExecReader")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOdbcExecReader(char* p0, char* p1, byte p2, int* p3, PD_StringW* p4, uint* p5, PD_StringW* p6) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOdbcExecScalar")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOdbcExecScalar(char* p0, char* p1, int* p2, PD_StringW* p3) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOdbcExecCmd")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOdbcExecCmd(char* p0, char* p1, int* p2) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: void*
    ///p2: wchar_t*
    ///p3: wchar_t*
    ///p4: wchar_t*
    ///p5: int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOdbcUpdateDataGrid")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOdbcUpdateDataGrid(char* p0, void* p1, char* p2, char* p3, char* p4, int* p5) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: void*
    ///p2: wchar_t*
    ///p3: wchar_t*
    ///p4: wchar_t*
    ///p5: int*
    [DllImport("obvafen.dll", EntryPoint="PD_netOdbcFillDataGrid")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netOdbcFillDataGrid(char* p0, void* p1, char* p2, char* p3, char* p4, int* p5) ;
    
    /// Return Type: void
    ///p0: PD_ProcessComponent*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?PD_setProcStatus@@YAXPAUPD_ProcessComponent@@PB_W@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cuu(PD_ProcessComponent* p0, char* p1) ;
    
    /// Return Type: float
    ///p0: PD_Var*
    [DllImport("obvafen.dll", EntryPoint="??7PD_Var@@QAEMXZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe float cuv(PD_Var* p0) ;
    
    /// Return Type: _Bool
    ///p0: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?PD_filePathExistsW@@YA_NPB_W@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte PD_filePathExistsW(char* p0) ;
    
    /// Return Type: double
    ///p0: double
    [DllImport("msvcrt.dll", EntryPoint="ceil")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern double ceil(double p0) ;
    
    /// Return Type: double
    ///p0: double
    [DllImport("msvcrt.dll", EntryPoint="floor")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern double floor(double p0) ;
    
    /// Return Type: PD_VectorArr*
    ///p0: PD_VectorArr*
    ///p1: unsigned int
    [DllImport("obvafen.dll", EntryPoint="??0PD_VectorArr@@QAE@I@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_VectorArr* cuw(PD_VectorArr* p0, uint p1) ;
    
    /// Return Type: PD_Matrix*
    ///p0: PD_Matrix*
    ///p1: unsigned int
    ///p2: unsigned int
    [DllImport("obvafen.dll", EntryPoint="??0PD_Matrix@@QAE@II@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Matrix* cux(PD_Matrix* p0, uint p1, uint p2) ;
    
    /// Return Type: float
    ///p0: float
    [DllImport("obvafen.dll", EntryPoint="?PD_trunc@@YAMM@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern float PD_trunc(float p0) ;
    
    /// Return Type: float
    ///p0: float
    ///p1: float
    [DllImport("obvafen.dll", EntryPoint="?PD_rootN@@YAMMM@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern float PD_rootN(float p0, float p1) ;
    
    /// Return Type: float
    ///p0: float
    ///p1: int
    [DllImport("obvafen.dll", EntryPoint="?PD_round@@YAMMH@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern float PD_round(float p0, int p1) ;
    
    /// Return Type: _Bool
    ///p0: wchar_t*
    ///p1: _Bool
    [DllImport("obvafen.dll", EntryPoint="?PD_isNumericW@@YA_NPB_W_N@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte PD_isNumericW(char* p0, byte p1) ;
    
    /// Return Type: wchar_t*
    ///p0: PD_StringW*
    ///p1: int
    [DllImport("obvafen.dll", EntryPoint="?dit@@YAPAUPD_StringW@@PAUPD_StringW@@H@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe char* cuy(PD_StringW* p0, int p1) ;
    
    /// Return Type: PD_Var*
    ///p0: PD_Var*
    ///p1: float
    [DllImport("obvafen.dll", EntryPoint="??4PD_Var@@QAE_NM@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Var* csh(PD_Var* p0, float p1) ;
    
    /// Return Type: int
    ///p0: PD_StringW*
    ///p1: wchar_t*
    ///p2: wchar_t*
    ///p3: wchar_t*
    ///p4: _Bool
    [DllImport("obvafen.dll", EntryPoint="PD_getProfileString")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cuz(PD_StringW* p0, char* p1, char* p2, char* p3, byte p4) ;
    
    /// Return Type: int
    ///p0: wchar_t*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_netRegex")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netRegex(char* p0, char* p1, af* p2) ;
    
    /// Return Type: int
    ///p0: PD_PublicClass*
    ///p1: wchar_t*
    ///p2: wchar_t*
    ///p3: wchar_t*
    ///p4: wchar_t*
    ///p5: wchar_t*
    ///p6: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_netOleDBDeleteRecord")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cva(PD_PublicClass* p0, char* p1, char* p2, char* p3, char* p4, char* p5, char* p6) ;
    
    /// Return Type: int
    ///p0: PD_CompProp*
    ///p1: wchar_t**
    [DllImport("obvafen.dll", EntryPoint="PD_getPropAsString")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cvb(PD_CompProp* p0, char** p1) ;
    
    /// Return Type: int
    ///p0: PD_Var*
    ///p1: PD_PubObjVar*
    [DllImport("obvafen.dll", EntryPoint="PD_pubObjVarSetValue")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cvc(PD_Var* p0, PD_PubObjVar* p1) ;
    
    /// Return Type: PD_Var*
    ///p0: PD_Var*
    ///p1: unsigned int
    [DllImport("obvafen.dll", EntryPoint="??4PD_Var@@QAE_NI@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Var* csh(PD_Var* p0, uint p1) ;
    
    /// Return Type: int
    ///p0: PD_Var*
    ///p1: int
    ///p2: void*
    [DllImport("obvafen.dll", EntryPoint="?PD_coerceVar@@YAHPAUPD_Var@@HPAX@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cvd(PD_Var* p0, int p1, void* p2) ;
    
    /// Return Type: PD_CompProp*
    ///p0: PD_CompProp*
    [DllImport("obvafen.dll", EntryPoint="??0PD_CompProp@@QAE@ABU0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_CompProp* cve(PD_CompProp* p0) ;
    
    /// Return Type: _Bool
    ///p0: PD_StringW*
    ///p1: PD_StringW*
    [DllImport("obvafen.dll", EntryPoint="??8@YA_NABVPD_StringW@@0@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte cvf(PD_StringW* p0, PD_StringW* p1) ;
    
    /// Return Type: void
    ///p0: PD_PubArg*
    ///p1: int
    [DllImport("obvafen.dll", EntryPoint="??0PD_PubArg@@QAE@H@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cvg(PD_PubArg* p0, int p1) ;
    
    /// Return Type: int
    ///p0: PD_PubArg*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_argSetString")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cvh(PD_PubArg* p0, char* p1) ;
    
    /// Return Type: int
    ///p0: PD_PubArg*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_argSetObjectType")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cvi(PD_PubArg* p0, char* p1) ;
    
    /// Return Type: int
    ///p0: PD_PubArg*
    ///p1: int
    ///p2: void*
    [DllImport("obvafen.dll", EntryPoint="PD_argSetData")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cvj(PD_PubArg* p0, int p1, void* p2) ;
    
    /// Return Type: int
    ///p0: PD_Component*
    ///p1: unsigned int
    ///p2: unsigned int
    ///p3: unsigned int
    ///p4: unsigned int
    [DllImport("obvafen.dll", EntryPoint="PD_compStateCheck")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cvk(PD_Component* p0, uint p1, uint p2, uint p3, uint p4) ;
    
    /// Return Type: unsigned int
    ///p0: PD_Var*
    [DllImport("obvafen.dll", EntryPoint="??6PD_Var@@QAEIXZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe uint cvl(PD_Var* p0) ;
    
    /// Return Type: PD_PubObjVar*
    ///p0: PD_Var*
    [DllImport("obvafen.dll", EntryPoint="??7PD_Var@@QAEPAUPD_PubObjVar@@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_PubObjVar* cvm(PD_Var* p0) ;
    
    /// Return Type: void
    ///p0: PD_Component*
    ///p1: _Bool
    [DllImport("obvafen.dll", EntryPoint="?PD_compEvalFormulasSetState@@YAXPAUPD_Component@@_N@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cvn(PD_Component* p0, byte p1) ;
    
    /// Return Type: void
    ///p0: PD_PubObjComponent*
    [DllImport("obvafen.dll", EntryPoint="??1PD_PubObjComponent@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cvo(PD_PubObjComponent* p0) ;
    
    /// Return Type: void
    ///p0: PD_CompNest*
    [DllImport("obvafen.dll", EntryPoint="??1PD_CompNest@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cvp(PD_CompNest* p0) ;
    
    /// Return Type: PD_CompCallerState*
    ///p0: PD_CompCallerState*
    ///p1: PD_CompCallerState*
    [DllImport("obvafen.dll", EntryPoint="??4PD_CompCallerState@@QAEAAU0@ABU0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_CompCallerState* cvq(PD_CompCallerState* p0, PD_CompCallerState* p1) ;
    
    /// Return Type: sbyte*
    [DllImport("obvafen.dll", EntryPoint="?PD_compUnnamed@@YAPBDXZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe sbyte* cvr() ;
    
    /// Return Type: PD_PubServGrpList*
    ///p0: PD_PubServGrpList*
    [DllImport("obvafen.dll", EntryPoint="?PD_mostRecentVersionPubServGrpList@@YAPAUPD_PubServGrpList@@ABU" +
            "1@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_PubServGrpList* PD_mostRecentVersionPubServGrpList(PD_PubServGrpList* p0) ;
    
    /// Return Type: PD_Component*
    ///p0: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?PD_compFindRef@@YAPAUPD_Component@@PB_W@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_Component* PD_compFindRef(char* p0) ;
    
    /// Return Type: int
    ///p0: PD_ProcessPort*
    ///p1: unsigned int
    ///p2: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_writeTo_netProcessPort_c")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cvs(PD_ProcessPort* p0, uint p1, char* p2) ;
    
    /// Return Type: int
    ///p0: PD_ProcessPort*
    ///p1: unsigned int
    ///p2: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_writeTo_netProcessPortAsButtonText_c")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cvt(PD_ProcessPort* p0, uint p1, char* p2) ;
    
    /// Return Type: int
    ///p0: PD_ProcessPort*
    ///p1: unsigned int
    ///p2: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_writeTo_procPortServicesList_c")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cvu(PD_ProcessPort* p0, uint p1, char* p2) ;
    
    /// Return Type: int
    ///p0: PD_ProcessPort*
    ///p1: unsigned int
    ///p2: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_writeTo_netProcessPortPublicServicesList_c")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cvv(PD_ProcessPort* p0, uint p1, char* p2) ;
    
    /// Return Type: int
    ///p0: PD_PubObjComponent*
    [DllImport("obvafen.dll", EntryPoint="?PD_pubObjCompUninitAndReturnDefault@@YAHPAUPD_PubObjComponent@@@" +
            "Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cvw(PD_PubObjComponent* p0) ;
    
    /// Return Type: int
    ///p0: PD_PublicClass*
    ///p1: PD_PublicClass*
    ///p2: wchar_t*
    ///p3: PD_String*
    ///p4: int
    [DllImport("obvafen.dll", EntryPoint="PD_classFactoryObjExecute")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_classFactoryObjExecute(PD_PublicClass* p0, PD_PublicClass* p1, char* p2, PD_String* p3, int p4, al* p5, al* p6, al* p7) ;
    
    /// Return Type: int
    [DllImport("obvafen.dll", EntryPoint="PD_netStringToPyramidStrW_retLen")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_netStringToPyramidStrW(String p0, PD_StringW* p1) ;
    
    /// Return Type: PD_CompContainer*
    ///p0: PD_CompContainer*
    ///p1: PD_CompContainer*
    [DllImport("obvafen.dll", EntryPoint="??4PD_CompContainer@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_CompContainer* cvx(PD_CompContainer* p0, PD_CompContainer* p1) ;
    
    /// Return Type: PD_PubObjComponent*
    ///p0: PD_PubObjComponent*
    ///p1: PD_PubObjComponent*
    [DllImport("obvafen.dll", EntryPoint="??4PD_PubObjComponent@@QAEAAV0@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_PubObjComponent* cvy(PD_PubObjComponent* p0, PD_PubObjComponent* p1) ;
    
    /// Return Type: wchar_t*
    ///p0: PD_Component*
    [DllImport("obvafen.dll", EntryPoint="?PD_compTypeNameNP@@YAPA_WPAUPD_Component@@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe char* cvz(PD_Component* p0) ;
    
    /// Return Type: wchar_t*
    ///p0: PD_Component*
    [DllImport("obvafen.dll", EntryPoint="?PD_compRelativePathNP@@YAPA_WPAUPD_Component@@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe char* cwa(PD_Component* p0) ;
    
    /// Return Type: PD_StringW*
    ///p0: PD_StringW*
    ///p1: sbyte*
    [DllImport("obvafen.dll", EntryPoint="?ctz@@YAPAUPD_StringW@@PAU1@PBD@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_StringW* ctz(PD_StringW* p0, sbyte* p1) ;
    
    /// Return Type: PD_PublicClass*
    ///p0: PD_PubObjPort*
    [DllImport("obvafen.dll", EntryPoint="??DPD_PubObjPort@@QBEABUPD_PublicClass@@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_PublicClass* cwb(PD_PubObjPort* p0) ;
    
    /// Return Type: _Bool
    ///p0: PD_CompContainer*
    ///p1: PD_CompContainer*
    [DllImport("obvafen.dll", EntryPoint="??8PD_CompContainer@@QAE_NABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte cwc(PD_CompContainer* p0, PD_CompContainer* p1) ;
    
    /// Return Type: _Bool
    ///p0: PD_PubObjComponent*
    ///p1: PD_PubObjComponent*
    [DllImport("obvafen.dll", EntryPoint="??8PD_PubObjComponent@@QAE_NABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte cwd(PD_PubObjComponent* p0, PD_PubObjComponent* p1) ;
    
    /// Return Type: PD_CompContainer*
    ///p0: PD_CompContainer*
    [DllImport("obvafen.dll", EntryPoint="??0PD_CompContainer@@QAE@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_CompContainer* cwe(PD_CompContainer* p0) ;
    
    /// Return Type: PD_PubObjComponent*
    ///p0: PD_PubObjComponent*
    ///p1: int
    [DllImport("obvafen.dll", EntryPoint="??4PD_PubObjComponent@@QAEAAV0@H@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_PubObjComponent* cwf(PD_PubObjComponent* p0, int p1) ;
    
    /// Return Type: int
    ///p0: PD_PubObjComponent*
    [DllImport("obvafen.dll", EntryPoint="PD_pubObjCompGetMsgAndArgs")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cwg(PD_PubObjComponent* p0, al* p1) ;
    
    /// Return Type: int
    ///p0: PD_PubObjComponent*
    [DllImport("obvafen.dll", EntryPoint="PD_pubObjCompProcessMsg")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cwh(PD_PubObjComponent* p0, al* p1) ;
    
    /// Return Type: int
    ///p0: PD_PubObjComponent*
    [DllImport("obvafen.dll", EntryPoint="?PD_pubObjCompDefaultInit@@YAHPAUPD_PubObjComponent@@PAUPD_Pair@@1@" +
            "Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cwi(PD_PubObjComponent* p0) ;
    
    /// Return Type: int
    ///p0: PD_PubObjComponent*
    ///p1: unsigned int
    ///p2: PD_DataPropCtrl*
    [DllImport("obvafen.dll", EntryPoint="PD_pubObjCompBlockMsgGrp")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cwj(PD_PubObjComponent* p0, uint p1, PD_DataPropCtrl* p2) ;
    
    /// Return Type: void
    ///p0: PD_CompContainer*
    [DllImport("obvafen.dll", EntryPoint="??1PD_CompContainer@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cwk(PD_CompContainer* p0) ;
    
    /// Return Type: void
    ///p0: PD_CompCaller*
    [DllImport("obvafen.dll", EntryPoint="??1PD_CompCaller@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cwl(PD_CompCaller* p0) ;
    
    /// Return Type: void
    ///p0: PD_CompContainer*
    [DllImport("obvafen.dll", EntryPoint="??1PD_CompContainer@@QAE@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cwm(PD_CompContainer* p0) ;
    
    /// Return Type: unsigned int
    ///p0: PD_CompCaller*
    [DllImport("obvafen.dll", EntryPoint="??DPD_CompCaller@@QBEIXZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe uint cwn(PD_CompCaller* p0) ;
    
    /// Return Type: int
    ///p0: PD_DataPort*
    ///p1: al*
    ///p2: int
    [DllImport("obvafen.dll", EntryPoint="??6@YAXAAVPD_DataPort@@ABUPD_Pair@@H@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cwo(PD_DataPort* p0, al* p1, int p2) ;
    
    /// Return Type: PD_ProcessPort*
    ///p0: PD_CompCaller*
    [DllImport("obvafen.dll", EntryPoint="??DPD_CompCaller@@QBEAAUPD_ProcessPort@@XZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_ProcessPort* cwp(PD_CompCaller* p0) ;
    
    /// Return Type: _Bool
    ///p0: PD_CompCaller*
    ///p1: PD_String*
    [DllImport("obvafen.dll", EntryPoint="??8PD_CompCaller@@QAE_NABVPD_String@@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte cwq(PD_CompCaller* p0, PD_String* p1) ;
    
    /// Return Type: int
    ///p0: PD_CompCaller*
    ///p1: PD_ProcessPort*
    ///p2: int*
    ///p3: int
    ///p4: unsigned int
    ///p5: _Bool
    [DllImport("obvafen.dll", EntryPoint="?PD_compCallerProcessPortMsgRelay@@YAHPAUPD_CompCaller@@PAUPD_ProcessP" +
            "ort@@PAHH1H@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cwr(PD_CompCaller* p0, PD_ProcessPort* p1, int* p2, int p3, uint p4, byte p5) ;
    
    /// Return Type: int
    ///p0: PD_CompCaller*
    [DllImport("obvafen.dll", EntryPoint="?PD_compCallerCancelMsgRelay@@YAHPAUPD_CompCaller@@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cws(PD_CompCaller* p0) ;
    
    /// Return Type: void
    ///p0: PD_ProcessPort*
    ///p1: _Bool
    [DllImport("obvafen.dll", EntryPoint="?PD_msgPortEnableFlowControl@@YAXPAUPD_ProcessPort@@_N@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cwt(PD_ProcessPort* p0, byte p1) ;
    
    /// Return Type: int
    ///p0: PD_ProcessPort*
    ///p1: unsigned int
    ///p2: PD_ProcessPortCnx*
    [DllImport("obvafen.dll", EntryPoint="PD_procPortConnectionAdd")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cwu(PD_ProcessPort* p0, uint p1, PD_ProcessPortCnx* p2) ;
    
    /// Return Type: int
    ///p0: PD_CompNest*
    ///p1: al*
    [DllImport("obvafen.dll", EntryPoint="PD_componentNestAdd")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cwv(PD_CompNest* p0, al* p1) ;
    
    /// Return Type: PD_CompCaller*
    ///p0: PD_CompCaller*
    [DllImport("obvafen.dll", EntryPoint="??0PD_CompCaller@@QAE@ABV0@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [System.Runtime.CompilerServices.SpecialName()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_CompCaller* cww(PD_CompCaller* p0) ;
    
    /// Return Type: int
    ///p0: PD_ProcessPort*
    [DllImport("obvafen.dll", EntryPoint="PD_msgPortGetCnxInfoC")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cwx(PD_ProcessPort* p0, af* p1, af* p2) ;
    
    /// Return Type: int
    ///p0: PD_ProcessPort*
    [DllImport("obvafen.dll", EntryPoint="PD_msgPortGetSvcCnxInfoC")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cwy(PD_ProcessPort* p0, af* p1, af* p2) ;
    
    /// Return Type: int
    ///p0: PD_ProcessPort*
    [DllImport("obvafen.dll", EntryPoint="PD_msgPortGetPubSvcCnxInfoC")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cwz(PD_ProcessPort* p0, af* p1, af* p2) ;
    
    /// Return Type: int
    ///p0: PD_ProcessPort*
    [DllImport("obvafen.dll", EntryPoint="PD_msgPortGetSvcCnxInfo")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cxa(PD_ProcessPort* p0, af* p1, af* p2) ;
    
    /// Return Type: int
    ///p0: PD_DataPort*
    [DllImport("obvafen.dll", EntryPoint="PD_dataPortGetCnxInfoC")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cxb(PD_DataPort* p0, af* p1, af* p2) ;
    
    /// Return Type: int
    ///p0: PD_DataPort*
    [DllImport("obvafen.dll", EntryPoint="PD_dataPortGetSvcCnxInfoC")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cxc(PD_DataPort* p0, af* p1, af* p2) ;
    
    /// Return Type: int
    ///p0: PD_DataPort*
    [DllImport("obvafen.dll", EntryPoint="PD_dataPortGetPubSvcCnxInfoC")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cxd(PD_DataPort* p0, af* p1, af* p2) ;
    
    /// Return Type: int
    ///p0: PD_DataPort*
    [DllImport("obvafen.dll", EntryPoint="PD_dataPortGetSvcCnxInfo")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cxe(PD_DataPort* p0, af* p1, af* p2) ;
    
    /// Return Type: int
    ///p0: PD_DataPort*
    [DllImport("obvafen.dll", EntryPoint="PD_dataPortGetPropInfoC")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cxf(PD_DataPort* p0, al* p1) ;
    
    /// Return Type: int
    ///p0: PD_DataPort*
    [DllImport("obvafen.dll", EntryPoint="PD_dataPortGetPropInfo")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cxg(PD_DataPort* p0, al* p1) ;
    
    /// Return Type: void
    ///p0: PD_Component*
    ///p1: unsigned int
    [DllImport("obvafen.dll", EntryPoint="?PD_setCompState@@YAXPAUPD_Component@@I@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cxh(PD_Component* p0, uint p1) ;
    
    /// Return Type: int
    ///p0: PD_PubObjPort*
    ///p1: PD_PublicClass*
    [DllImport("obvafen.dll", EntryPoint="?PD_pubObjPortDefaultRegister@@YAHPAUPD_PubObjPort@@PAUPD_PublicCla" +
            "ss@@0@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cxi(PD_PubObjPort* p0, PD_PublicClass* p1) ;
    
    /// Return Type: void
    ///p0: PD_CompNest*
    ///p1: _Bool
    [DllImport("obvafen.dll", EntryPoint="?PD_tempCompEnableMsgFlowControl@@YAXPAUPD_CompNest@@_N@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cxj(PD_CompNest* p0, byte p1) ;
    
    /// Return Type: _Bool
    ///p0: PD_String*
    ///p1: sbyte*
    [DllImport("obvafen.dll", EntryPoint="?PD_strcmpW@@YA_NPAUPD_String@@PBD@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte cup(PD_String* p0, sbyte* p1) ;
    
    /// Return Type: PD_PubService*
    ///p0: PD_PubService*
    ///p1: sbyte*
    ///p2: int
    [DllImport("obvafen.dll", EntryPoint="?PD_findPublicService@@YAPAUPD_PubService@@PAU1@PBDH@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_PubService* PD_findPublicService(PD_PubService* p0, sbyte* p1, int p2) ;
    
    /// Return Type: _Bool
    ///p0: wchar_t*
    ///p1: wchar_t*
    ///p2: _Bool
    [DllImport("obvafen.dll", EntryPoint="?PD_strsEqualW@@YA_NPB_W0_N@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe byte PD_strsEqualW(char* p0, char* p1, byte p2) ;
    
    /// Return Type: PD_PubService*
    ///p0: PD_PubService*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?PD_findPublicService@@YAPAUPD_PubService@@PAU1@PB_W@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_PubService* PD_findPublicService(PD_PubService* p0, char* p1) ;
    
    /// Return Type: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?PD_compGetAppPyramidDirW@@YAPA_WXZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe char* cxk() ;
    
    /// Return Type: int
    ///p0: PD_String*
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_wStrToPyramidStr")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int PD_wStrToPyramidStr(PD_String* p0, char* p1) ;
    
    /// Return Type: int
    ///p0: PD_Component*
    ///p1: PD_String*
    ///p2: int*
    [DllImport("obvafen.dll", EntryPoint="PD_errorGetLocalErrMesg")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cxl(PD_Component* p0, PD_String* p1, int* p2) ;
    
    /// Return Type: PD_PubService*
    ///p0: PD_PubService**
    ///p1: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?PD_findPublicService@@YAPAUPD_PubService@@PAPAU1@PB_W@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe PD_PubService* PD_findPublicService(PD_PubService** p0, char* p1) ;
    
    /// Return Type: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="?pkg@@YAPB_WXZ")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe char* cxm() ;
    
    /// Return Type: wchar_t*
    [DllImport("obvafen.dll", EntryPoint="PD_compGetAppName")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe char* cxn() ;
    
    /// Return Type: int
    ///p0: PD_Component*
    ///p1: PD_PublicObjMesg*
    [DllImport("obvafen.dll", EntryPoint="PD_compCallBack")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cxo(PD_Component* p0, PD_PublicObjMesg* p1) ;
    
    /// Return Type: int
    ///p0: void*
    ///p1: unsigned int
    [DllImport("obvafen.dll", EntryPoint="?PD_winGetMSG@@YAHPAXIPAUtagMSG@@@Z")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe int cxp(void* p0, uint p1, void* p2) ;

    /// <summary>
    /// Native export with no managed body. bdr calls it on the whole object before any of the three
    /// port destructors run, so the ports are still intact when it executes.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="beg")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void beg(PD_CompAppInterface* p0) ;
    
    /// <summary>
    /// Takes an ef pointer, an int and an untyped pointer. bev is the only caller here, and it
    /// passes 0 and null for the last two arguments.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="bgn")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void bgn(ef* p0, int p1, void* p2) ;
    
    /// <summary>
    /// bjm is the only caller here and passes 0 for both the int and the byte argument.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="boe")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void boe(ha* p0, int p1, byte p2) ;
    
    /// <summary>
    /// bjp calls this twice, for the members at offsets 4 and 84. Each time it passes h's member
    /// first and i's member second, and it ignores the returned pointer.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="bnx")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe af* bnx(af* p0, af* p1) ;
    
    /// <summary>
    /// bjp uses this for the member at offset 44, between the two bnx calls, with the same argument
    /// order: h's member first, i's second.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="boh")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe ha* boh(ha* p0, ha* p1) ;
    
    /// <summary>
    /// bjz calls this with 0 and null, the same argument pattern bev uses for bgn.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="bpg")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void bpg(hg* p0, int p1, void* p2) ;
    
    /// <summary>
    /// First step of bkc. It runs on the whole PD_CompDbAccess before that object's embedded ports
    /// are destroyed.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="bkk")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void bkk(PD_CompDbAccess* p0) ;
    
    /// <summary>
    /// bmg calls this for the init message and again for the end program message. If both messages
    /// arrive over a program's life, the routine runs twice.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="bkn")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void bkn(PD_CompDbAccess* p0) ;
    
    /// <summary>
    /// blh is the only caller here and passes 0 and null.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="bqn")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void bqn(hy* p0, int p1, void* p2) ;
    
    /// <summary>
    /// bls is the only caller here and passes 0 for both the int and the byte.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="bro")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void bro(hu* p0, int p1, byte p2) ;
    
    /// <summary>
    /// First step of bwb for a PD_CompOdbc, ahead of the three port destructors.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="bwk")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void bwk(PD_CompOdbc* p0) ;
    
    /// <summary>
    /// bxl runs this for the init and the end program messages alike, but only after csk has
    /// returned 2 or less.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="bwn")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void bwn(PD_CompOdbc* p0) ;
    
    /// <summary>
    /// First step of bxz for a PD_CompOleDB.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="byi")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void byi(PD_CompOleDB* p0) ;
    
    /// <summary>
    /// bzj calls this on either program message, once csk's result has passed the "not above 2"
    /// check.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="byl")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void byl(PD_CompOleDB* p0) ;
    
    /// <summary>
    /// First step of bzp for a PD_CompPrint, before its ports are destroyed.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="bzw")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void bzw(PD_CompPrint* p0) ;
    
    /// <summary>
    /// cbi is the only caller here and passes 0 and 0.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="cew")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cew(jn* p0, int p1, byte p2) ;
    
    /// <summary>
    /// cbu is the only caller here and passes 0 and null.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="cfx")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cfx(jt* p0, int p1, void* p2) ;
    
    /// <summary>
    /// First step of cbx for a PD_CompFormula.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="ccy")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void ccy(PD_CompFormula* p0) ;
    
    /// <summary>
    /// First step of ciw for a PD_CompFunc.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="cjg")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cjg(PD_CompFunc* p0) ;
    
    /// <summary>
    /// Takes two ints before the pointer, unlike its single-int siblings. cjc passes 256, 0 and
    /// null.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="ckt")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void ckt(ks* p0, int p1, int p2, void* p3) ;
    
    /// <summary>
    /// clg is the only caller here and passes 0 and null.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="cmu")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe void cmu(lc* p0, int p1, void* p2) ;
    
    /// <summary>
    /// coz uses this for the member at offset 8, passing h's member first and i's second, and
    /// discards the returned pointer.
    /// </summary>
    [DllImport("obvafen.dll", EntryPoint="cox")]
    [SuppressUnmanagedCodeSecurity()]
    [MethodImpl((MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig))]
    public static extern unsafe kw* cox(kw* p0, kw* p1) ;
    
    // Data the native side holds: the engine's message-name exports (each slot holds the
    // address of the name) and this module's class names and interface words.
    public static extern unsafe sbyte** __imp_PD_PUBMSG_INIT_PROGRAM { [DllImport("obvafen.dll", EntryPoint="PD_PUBMSG_INIT_PROGRAM")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// Read only inside the comparisons of bmg, bxl and bzj. This name is tested after the
    /// INIT_PROGRAM one, so a message that matches neither name keeps csk's result.
    /// </summary>
    public static extern unsafe sbyte** __imp_PD_PUBMSG_END_PROGRAM { [DllImport("obvafen.dll", EntryPoint="PD_PUBMSG_END_PROGRAM")] [SuppressUnmanagedCodeSecurity()] get; }
    public static extern unsafe sbyte* tp { [DllImport("obvafen.dll", EntryPoint="tp")] [SuppressUnmanagedCodeSecurity()] get; }
    public static extern unsafe int ya { [DllImport("obvafen.dll", EntryPoint="ya")] [SuppressUnmanagedCodeSecurity()] get; }
    public static extern unsafe int xr { [DllImport("obvafen.dll", EntryPoint="xr")] [SuppressUnmanagedCodeSecurity()] get; }
    public static extern unsafe int xs { [DllImport("obvafen.dll", EntryPoint="xs")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// blw returns this pointer as it is. Each read goes through the imported getter; nothing is
    /// cached in a managed field.
    /// </summary>
    public static extern unsafe sbyte* afy { [DllImport("obvafen.dll", EntryPoint="afy")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// bmc copies ajq, aic and aid into the first, second and third int slots of a PD_PubInterface,
    /// in that order.
    /// </summary>
    public static extern unsafe int ajq { [DllImport("obvafen.dll", EntryPoint="ajq")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// Lands at offset 4 of the record bmc fills.
    /// </summary>
    public static extern unsafe int aic { [DllImport("obvafen.dll", EntryPoint="aic")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// Lands at offset 8, the last of bmc's three slots.
    /// </summary>
    public static extern unsafe int aid { [DllImport("obvafen.dll", EntryPoint="aid")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// bxb returns this pointer after resetting the user error; no copy of the bytes is made.
    /// </summary>
    public static extern unsafe sbyte* alc { [DllImport("obvafen.dll", EntryPoint="alc")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// bxh copies amx, amn and amo into offsets 0, 4 and 8 of a PD_PubInterface.
    /// </summary>
    public static extern unsafe int amx { [DllImport("obvafen.dll", EntryPoint="amx")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// Second slot, offset 4, in bxh's record.
    /// </summary>
    public static extern unsafe int amn { [DllImport("obvafen.dll", EntryPoint="amn")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// Third slot, offset 8, in bxh's record.
    /// </summary>
    public static extern unsafe int amo { [DllImport("obvafen.dll", EntryPoint="amo")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// byz returns this pointer unchanged after the error reset.
    /// </summary>
    public static extern unsafe sbyte* aod { [DllImport("obvafen.dll", EntryPoint="aod")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// bzf copies apz, app and apq into slots 0, 4 and 8, in that order.
    /// </summary>
    public static extern unsafe int apz { [DllImport("obvafen.dll", EntryPoint="apz")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// Offset 4 in bzf's record.
    /// </summary>
    public static extern unsafe int app { [DllImport("obvafen.dll", EntryPoint="app")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// Offset 8 in bzf's record.
    /// </summary>
    public static extern unsafe int apq { [DllImport("obvafen.dll", EntryPoint="apq")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// cak returns this pointer after the error reset.
    /// </summary>
    public static extern unsafe sbyte* asw { [DllImport("obvafen.dll", EntryPoint="asw")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// caq copies aty, atv and atw into offsets 0, 4 and 8 of the caller's record.
    /// </summary>
    public static extern unsafe int aty { [DllImport("obvafen.dll", EntryPoint="aty")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// Middle slot, offset 4, of caq's record.
    /// </summary>
    public static extern unsafe int atv { [DllImport("obvafen.dll", EntryPoint="atv")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// Last slot, offset 8, of caq's record.
    /// </summary>
    public static extern unsafe int atw { [DllImport("obvafen.dll", EntryPoint="atw")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// cdm returns this pointer after the error reset.
    /// </summary>
    public static extern unsafe sbyte* axv { [DllImport("obvafen.dll", EntryPoint="axv")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// cds copies azr, ayx and ayy into offsets 0, 4 and 8.
    /// </summary>
    public static extern unsafe int azr { [DllImport("obvafen.dll", EntryPoint="azr")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// Offset 4 in cds's record.
    /// </summary>
    public static extern unsafe int ayx { [DllImport("obvafen.dll", EntryPoint="ayx")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// Offset 8 in cds's record.
    /// </summary>
    public static extern unsafe int ayy { [DllImport("obvafen.dll", EntryPoint="ayy")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// ckg returns this pointer after the error reset.
    /// </summary>
    public static extern unsafe sbyte* bbg { [DllImport("obvafen.dll", EntryPoint="bbg")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// ckl copies bdf, bch and bci into offsets 0, 4 and 8 of the caller's PD_PubInterface.
    /// </summary>
    public static extern unsafe int bdf { [DllImport("obvafen.dll", EntryPoint="bdf")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// Offset 4 in ckl's record.
    /// </summary>
    public static extern unsafe int bch { [DllImport("obvafen.dll", EntryPoint="bch")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// Offset 8 in ckl's record.
    /// </summary>
    public static extern unsafe int bci { [DllImport("obvafen.dll", EntryPoint="bci")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// cjq returns this wide pointer. Here char* points to UTF-16 code units, unlike the sbyte*
    /// pointers the other name getters return.
    /// </summary>
    public static extern unsafe char* bbk { [DllImport("obvafen.dll", EntryPoint="bbk")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// cjr returns this wide pointer as it is.
    /// </summary>
    public static extern unsafe char* bbo { [DllImport("obvafen.dll", EntryPoint="bbo")] [SuppressUnmanagedCodeSecurity()] get; }
    /// <summary>
    /// cjs returns this wide pointer as it is.
    /// </summary>
    public static extern unsafe char* bas { [DllImport("obvafen.dll", EntryPoint="bas")] [SuppressUnmanagedCodeSecurity()] get; }
    
    /// Step-execute flag of the function components, set by cjw.
    public static byte bbc;
    
    
    /// <summary>
    /// Returns the raw byte at offset 116 of the interface object as the boolean result, so any
    /// nonzero value reads as true. For example, a stored 2 comes back as 2, not 1.
    /// </summary>
    public static unsafe  byte bdp(PD_CompAppInterface* h) {
        
        // Passing 0 to PD_setUserError before the read leaves the native user error at 0 for this
        // helper, whatever an earlier call had set.
        PD_setUserError(0);
        // There is no null check. h must point to memory of at least 117 bytes, because byte 116
        // is read directly.
        return  (*((byte*)h + 116)) ;
    }
    
    /// Return Type: void
    ///h: PD_CompAppInterface*
    public static unsafe  void bdr(PD_CompAppInterface* h) {
        // The object-level routine runs first, while all three embedded ports are still intact.
        beg(h);
        // The ports are destroyed from the highest offset down: the PD_PubObjPort at 716, then
        // 344, then 132. The gaps of 372 and 212 bytes between them recur in every teardown helper
        // here; only the base offset shifts.
        crq(((PD_PubObjPort*)((byte*)h + 716)));
        // The ProcessPort at offset 344 is destroyed second. Moving it ahead of crq would break
        // the high-to-low order that the other seven teardown helpers keep.
        crp(((PD_ProcessPort*)((byte*)h + 344)));
        // Last step: the DataPort at 132. The memory of h itself is not released here; only the
        // embedded members are torn down, and the block is left to its owner.
        cro(((PD_DataPort*)((byte*)h + 132)));
    }
    
    /// <summary>
    /// Copies only the int at offset 4 from i into h, then returns h. The first four bytes of h
    /// keep their old value: if h holds 1 at offset 4 and i holds 5, h ends with 5 there and bytes
    /// 0 to 3 are unchanged.
    /// </summary>
    public static unsafe  eg* bem(eg* h, eg* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returning h rather than i lets calls chain the way an assignment operator's result does.
        return h;
    }
    
    /// <summary>
    /// Same one-int copy as bem, for eh. If h and i are the same object, the copy leaves it
    /// unchanged.
    /// </summary>
    public static unsafe  eh* beo(eh* h, eh* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Hands back the destination, as bem does.
        return h;
    }
    
    /// Return Type: void
    public static unsafe  void bev(ef* h) {
        // Forwards to bgn with 0 and null. The managed side does no cleanup of its own here.
        bgn(h, 0, null);
    }
    
    /// <summary>
    /// Returns the sbyte pointer read from the exported property tp. The caller shares the native
    /// bytes rather than receiving a copy.
    /// </summary>
    public static unsafe  sbyte* bfe() {
        PD_setUserError(0);
        // Each call re-reads the export through its getter, so the pointer is not remembered
        // between calls.
        return   tp;
    }
    
    ///iStruct: PD_PubInterface*
    public static unsafe    int bfk(PD_PubInterface* iStruct) {
        
        // Fills a caller-owned PD_PubInterface of at least 12 bytes with three ints at offsets 0,
        // 4 and 8, taken from the exports ya, xr and xs in that order.
        PD_setUserError(0);
        (*((int*)(iStruct))) = ya;
        (*((int*)((byte*)iStruct + 4))) = xr;
        (*((int*)((byte*)iStruct + 8))) = xs;
        // No path returns anything but 1. iStruct is written without a null check, so it must
        // point at a writable record.
        return 1;
    }
    
    /// Return Type: unsigned int
    public static unsafe  uint bga(eg* h) {
        // Reads the int at offset 4 and reinterprets its bits as unsigned, so a stored -1 comes
        // back as 4294967295. This is the same field bem copies for eg.
        return ((uint)(*((int*)((byte*)h + 4))));
    }
    
    /// Return Type: _Bool
    public static unsafe  byte bgp(ef* h) {
        PD_setUserError(0);
        // Returns the byte at offset 28 unchanged: 0 means false, and any other value passes
        // through as it is.
        return  (*((byte*)h + 28)) ;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte bgx(ef* h) {
        PD_setUserError(0);
        // If the byte at offset 20 is 0, the answer is 1 without looking at offset 12.
        if (((*((byte*)h + 20)) == 0)) {
            return 1;
        }
        // Otherwise the int at offset 12 decides. With byte 20 set to 1 and that int holding 3,
        // the result is 0; with the int at 0, the result is 1.
        return ((byte)((*((int*)((byte*)h + 12))) == 0 ? 1 : 0)) ;
    }
    
    /// Return Type: int
    public static unsafe    int bhx(ej* h) {
        
        // Reset sequence: the two ints at offsets 8 and 8+4=12 clear bytes 8 through 15, and then
        // bytes 5 and 4 are cleared. bii does the same but leaves byte 4 at 1.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 0;
        // This reset has a single path, and it returns 1.
        return 1;
    }
    
    /// Return Type: int
    public static unsafe    int bia(ej* h) {
        
        // Test-and-clear on byte 5. Both bhx and bii clear that byte and neither sets it, so a 1
        // here needs some other writer to have set the byte first.
        PD_setUserError(0);
        // A zero byte makes the call a no-op that returns 0 and writes nothing.
        if (((*((byte*)h + 5)) == 0)) {
            return 0;
        }
        (*((sbyte*)h + 5)) = 0;
        // After a 1 the byte is 0, so two calls in a row return 1 and then 0: the first sees the
        // byte set and clears it.
        return 1;
    }
    
    /// Return Type: void
    ///i: unsigned int
    ///p: CompAppIntRegTok*
    public static unsafe  void bif(ei* h, uint i, CompAppIntRegTok* p) {
        (*((int*)(h))) = ((int)(i));
        (*((int*)((byte*)h + 4))) = ((int)(p));
    }
    
    /// Return Type: int
    public static unsafe    int bii(ej* h) {
        
        // Differs from bhx only in the last write: byte 4 ends at 1 instead of 0, while byte 5 and
        // bytes 8 to 15 are zeroed in the same way.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 1;
        // Single path; the result is 1.
        return 1;
    }
    
    /// <summary>
    /// Zeroes the first 12 bytes as three ints and returns h. bun, bur, buu, buy, chv, chz, cqk and
    /// cqm have the same shape for their own types. It only writes, so the input may hold any prior
    /// contents.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe  ei* bij(ei* h) {
        (*((int*)(h))) = 0;
        (*((int*)((byte*)h + 4))) = 0;
        (*((int*)((byte*)h + 8))) = 0;
        // Returning h allows the result to be used directly as the initialized object.
        return h;
    }
    
    /// <summary>
    /// Same offset-4 copy as bem, for gv. bnu reads the copied value back as unsigned.
    /// </summary>
    public static unsafe  gv* bjd(gv* h, gv* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns the destination pointer.
        return h;
    }
    
    /// <summary>
    /// Same offset-4 copy for gw; the first four bytes of h are left as they were.
    /// </summary>
    public static unsafe  gw* bjf(gw* h, gw* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns h, not i.
        return h;
    }
    
    /// Return Type: void
    public static unsafe  void bjm(ha* h) {
        // Forwards to boe with 0 and 0. Compare bev, which passes null for a pointer where this
        // helper passes a byte.
        boe(h, 0, 0);
    }
    
    /// Return Type: PD_DbReadCBStruct*
    ///h: PD_DbReadCBStruct*
    ///i: PD_DbReadCBStruct*
    public static unsafe  PD_DbReadCBStruct* bjp(PD_DbReadCBStruct* h, PD_DbReadCBStruct* i) {
        (*((byte*)h)) = (*((byte*)i));
        (*((byte*)h + 1)) = (*((byte*)i + 1));
        // Bytes 0 and 1 are copied first. Then the three nested members go through their own
        // routines: bnx at offset 4, boh at 44, and bnx again at 84, each starting 40 bytes after
        // the previous one.
        bnx(((af*)((byte*)h + 4)), ((af*)((byte*)i + 4)));
        // The middle member, at offset 44, goes through boh rather than bnx because it is declared
        // as a ha, not an af.
        boh(((ha*)((byte*)h + 44)), ((ha*)((byte*)i + 44)));
        // The second af member, at 84, uses the same routine as the first.
        bnx(((af*)((byte*)h + 84)), ((af*)((byte*)i + 84)));
        (*((int*)((byte*)h + 124))) = (*((int*)((byte*)i + 124)));
        // The int at offset 124 closes the record, so h is written up to byte 127. Bytes 2 and 3
        // are never copied and keep h's old contents.
        return h;
    }
    
    /// <summary>
    /// Offset-4 copy for hb. bmz reads the same field back as unsigned.
    /// </summary>
    public static unsafe  hb* bjq(hb* h, hb* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns the destination pointer so calls can chain.
        return h;
    }
    
    /// <summary>
    /// Offset-4 copy for hc; bytes 0 to 3 of h stay as they were.
    /// </summary>
    public static unsafe  hc* bjs(hc* h, hc* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns h.
        return h;
    }
    
    /// Return Type: void
    public static unsafe  void bjz(hg* h) {
        // Forwards to bpg with 0 and null, mirroring bev and blh.
        bpg(h, 0, null);
    }
    
    /// Return Type: void
    ///h: PD_CompDbAccess*
    public static unsafe  void bkc(PD_CompDbAccess* h) {
        // bkk runs on the whole PD_CompDbAccess first, while its ports are still live.
        bkk(h);
        // The port offsets 892, 520 and 308 are each 176 bytes above bdr's 716, 344 and 132. The
        // 372-byte and 212-byte gaps between ports stay the same.
        crq(((PD_PubObjPort*)((byte*)h + 892)));
        // The ProcessPort goes second, keeping the high-to-low order.
        crp(((PD_ProcessPort*)((byte*)h + 520)));
        // The DataPort goes last. h's own memory is left to whoever allocated it.
        cro(((PD_DataPort*)((byte*)h + 308)));
    }
    
    /// Return Type: _Bool
    ///h: PD_CompDbAccess*
    public static unsafe  byte bkr(PD_CompDbAccess* h) {
        PD_setUserError(0);
        // Byte at offset 112, the same offset bws, byq, cab and cdd read on their own component
        // types. It is returned unnormalized.
        return  (*((byte*)h + 112)) ;
    }
    
    /// <summary>
    /// Offset-4 copy for ig; bnv is the matching reader.
    /// </summary>
    public static unsafe  ig* bky(ig* h, ig* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns the destination.
        return h;
    }
    
    /// <summary>
    /// Offset-4 copy for ih. Only the int at 4 moves; the rest of h is untouched.
    /// </summary>
    public static unsafe  ih* bla(ih* h, ih* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns h for chaining.
        return h;
    }
    
    /// Return Type: void
    public static unsafe  void blh(hy* h) {
        // Forwards to bqn with 0 and null.
        bqn(h, 0, null);
    }
    
    /// <summary>
    /// Offset-4 copy for il; bnt reads it back.
    /// </summary>
    public static unsafe  il* blj(il* h, il* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns the destination pointer.
        return h;
    }
    
    /// <summary>
    /// Offset-4 copy for im, the same pattern as bem.
    /// </summary>
    public static unsafe  im* bll(im* h, im* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns h.
        return h;
    }
    
    /// Return Type: void
    public static unsafe  void bls(hu* h) {
        // Forwards to bro with 0 and 0, the byte form used by bjm and cbi.
        bro(h, 0, 0);
    }
    
    /// <summary>
    /// Returns the exported afy pointer after the error reset. The bytes are not copied.
    /// </summary>
    public static unsafe  sbyte* blw() {
        PD_setUserError(0);
        return   afy;
    }
    
    ///iStruct: PD_PubInterface*
    public static unsafe    int bmc(PD_PubInterface* iStruct) {
        
        // Writes ajq, aic and aid into offsets 0, 4 and 8 of iStruct: the same three-slot layout
        // as bfk, with different sources.
        PD_setUserError(0);
        (*((int*)(iStruct))) = ajq;
        (*((int*)((byte*)iStruct + 4))) = aic;
        (*((int*)((byte*)iStruct + 8))) = aid;
        // There is no failure path; the result is 1 once all three slots are written.
        return 1;
    }
    
    /// Return Type: int
    ///h: PD_CompDbAccess*
    ///pubMesg: PD_PublicObjMesg*
    public static unsafe    int bmg(PD_CompDbAccess* h, PD_PublicObjMesg* pubMesg) {
        
        PD_setUserError(0);
        // Keeps csk's return so it can be passed back when neither program message matches.
        int result;
        // csk receives h reinterpreted as a PD_ProcessComponent pointer with no offset adjustment,
        // so both views start at the same address.
        result = csk(((PD_ProcessComponent*)(h)), pubMesg);
        // Any result above 2 goes back at once and the program messages are not examined. For
        // example, a 3 from csk returns 3 and bkn is not called.
        if ((result > 2)) {
            return result;
        }
        // The import slot holds the address of the message name string.
        if ((PD_strsEqual(csj(((PD_String*)(pubMesg))), (*__imp_PD_PUBMSG_INIT_PROGRAM), 0) != 0)) {
            // Both program messages lead to the same bkn call.
            bkn(h);
            // Returns 1 even if csk gave 0, 2 or a negative value, so a name match overrides csk's
            // result.
            return 1;
        }
        // Checked only when the init comparison failed. The name is fetched again through csj
        // rather than reused from the first test.
        if ((PD_strsEqual(csj(((PD_String*)(pubMesg))), (*__imp_PD_PUBMSG_END_PROGRAM), 0) != 0)) {
            // Same action as for the init message.
            bkn(h);
            return 1;
        }
        // No match: csk's result goes back unchanged. At this point that is any value not above 2,
        // negatives included.
        return result;
    }
    
    /// Return Type: unsigned int
    public static unsafe  uint bmz(hb* h) {
        // Reads back, as unsigned, the int that bjq copies for hb. For example, a stored -2 gives
        // 4294967294.
        return ((uint)(*((int*)((byte*)h + 4))));
    }
    
    /// Return Type: unsigned int
    public static unsafe  uint bnt(il* h) {
        // Unsigned read of offset 4 for il, the field blj copies.
        return ((uint)(*((int*)((byte*)h + 4))));
    }
    
    /// Return Type: unsigned int
    public static unsafe  uint bnu(gv* h) {
        // Unsigned read of offset 4 for gv, the field bjd copies.
        return ((uint)(*((int*)((byte*)h + 4))));
    }
    
    /// Return Type: unsigned int
    public static unsafe  uint bnv(ig* h) {
        // Unsigned read of offset 4 for ig, the field bky copies.
        return ((uint)(*((int*)((byte*)h + 4))));
    }
    
    /// Return Type: _Bool
    public static unsafe  byte bog(ha* h) {
        PD_setUserError(0);
        // Byte at offset 28, the same position that bgp, bpi, bqp, brq, cey, cfz, cmw and cnx read
        // in their own types.
        return  (*((byte*)h + 28)) ;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte bop(ha* h) {
        PD_setUserError(0);
        // A 0 in byte 20 short-circuits to 1, and offset 12 is never read.
        if (((*((byte*)h + 20)) == 0)) {
            return 1;
        }
        // Otherwise the int at 12 decides: 0 gives 1, and anything else, for example 7, gives 0.
        return ((byte)((*((int*)((byte*)h + 12))) == 0 ? 1 : 0)) ;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte bpi(hg* h) {
        PD_setUserError(0);
        // Offset-28 byte for hg, returned as stored.
        return  (*((byte*)h + 28)) ;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte bps(hg* h) {
        PD_setUserError(0);
        // For hg too, a zero byte at 20 answers 1 straight away.
        if (((*((byte*)h + 20)) == 0)) {
            return 1;
        }
        // With byte 20 set, the int at offset 12 must be 0 for a result of 1.
        return ((byte)((*((int*)((byte*)h + 12))) == 0 ? 1 : 0)) ;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte bqp(hy* h) {
        PD_setUserError(0);
        // Offset-28 byte for hy. A stored 1 returns 1, and a stored 0 returns 0.
        return  (*((byte*)h + 28)) ;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte bqx(hy* h) {
        PD_setUserError(0);
        // Byte 20 at 0 yields 1 without reading further.
        if (((*((byte*)h + 20)) == 0)) {
            return 1;
        }
        // Falls back to the int at offset 12; only a 0 there gives 1.
        return ((byte)((*((int*)((byte*)h + 12))) == 0 ? 1 : 0)) ;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte brq(hu* h) {
        PD_setUserError(0);
        // Offset-28 byte for hu, passed through unnormalized.
        return  (*((byte*)h + 28)) ;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte bsa(hu* h) {
        PD_setUserError(0);
        // Same short-circuit on byte 20 as bop and bgx.
        if (((*((byte*)h + 20)) == 0)) {
            return 1;
        }
        // Final test on the int at 12: 0 gives 1, and a nonzero value gives 0.
        return ((byte)((*((int*)((byte*)h + 12))) == 0 ? 1 : 0)) ;
    }
    
    /// Return Type: int
    public static unsafe    int bsz(gy* h) {
        
        // Same reset as bhx, on gy: bytes 8 to 15 are zeroed as two ints, and then bytes 5 and 4
        // are cleared.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 0;
        // Returns 1 on its only path.
        return 1;
    }
    
    /// Return Type: int
    public static unsafe    int btc(gy* h) {
        
        // Test-and-clear of byte 5 for gy. bsz and bum both leave that byte at 0.
        PD_setUserError(0);
        // Returns 0 and changes nothing when the byte is already clear.
        if (((*((byte*)h + 5)) == 0)) {
            return 0;
        }
        (*((sbyte*)h + 5)) = 0;
        // A set byte is cleared and 1 is returned, so an immediate second call yields 0.
        return 1;
    }
    
    /// Return Type: void
    ///i: unsigned int
    public static unsafe  void bth(gx* h, uint i, int* p) {
        (*((int*)(h))) = ((int)(i));
        (*((int*)((byte*)h + 4))) = ((int)(p));
    }
    
    /// Return Type: int
    public static unsafe    int bti(he* h) {
        
        // Reset for he: zeroes the ints at offsets 8 and 12, then clears bytes 5 and 4.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 0;
        // Single exit with 1.
        return 1;
    }
    
    /// Return Type: int
    public static unsafe    int btl(he* h) {
        
        // Consumes the byte-5 flag of he. buq and bti both clear it.
        PD_setUserError(0);
        // A zero flag means 0 is returned with no write.
        if (((*((byte*)h + 5)) == 0)) {
            return 0;
        }
        (*((sbyte*)h + 5)) = 0;
        // The flag is cleared before returning 1, so the call succeeds once per set.
        return 1;
    }
    
    /// Return Type: void
    ///i: unsigned int
    public static unsafe  void btu(hd* h, uint i, hu* p) {
        (*((int*)(h))) = ((int)(i));
        (*((int*)((byte*)h + 4))) = ((int)(p));
    }
    
    /// Return Type: int
    public static unsafe    int bty(ij* h) {
        
        // Reset for ij: two ints from offset 8 cover bytes 8 to 15, then bytes 5 and 4 go to 0.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 0;
        // The result is 1 on every call.
        return 1;
    }
    
    /// Return Type: int
    public static unsafe    int bub(ij* h) {
        
        // Byte-5 test-and-clear for ij. bty and bux zero that byte.
        PD_setUserError(0);
        // Nothing changes when byte 5 is 0; the result is then 0.
        if (((*((byte*)h + 5)) == 0)) {
            return 0;
        }
        (*((sbyte*)h + 5)) = 0;
        // One set flag yields exactly one 1, because the flag is zeroed before returning.
        return 1;
    }
    
    /// Return Type: void
    ///i: unsigned int
    public static unsafe  void bug(ii* h, uint i, hx* p) {
        (*((int*)(h))) = ((int)(i));
        (*((int*)((byte*)h + 4))) = ((int)(p));
    }
    
    /// Return Type: int
    public static unsafe    int buh(ip* h) {
        
        // Reset for ip, the same layout as bhx: 8 bytes zeroed from offset 8, then bytes 5 and 4
        // cleared.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 0;
        // Returns 1.
        return 1;
    }
    
    /// Return Type: int
    public static unsafe    int buk(ip* h) {
        
        // Test-and-clear of byte 5 for ip. buh and bvb both clear it.
        PD_setUserError(0);
        // A clear flag gives 0 without any write.
        if (((*((byte*)h + 5)) == 0)) {
            return 0;
        }
        (*((sbyte*)h + 5)) = 0;
        // Returns 1 after zeroing the flag, so a repeat call returns 0.
        return 1;
    }
    
    /// Return Type: void
    ///i: unsigned int
    public static unsafe  void bul(io* h, uint i, PD_DbField* p) {
        (*((int*)(h))) = ((int)(i));
        (*((int*)((byte*)h + 4))) = ((int)(p));
    }
    
    /// Return Type: int
    public static unsafe    int bum(gy* h) {
        
        // Like bsz but byte 4 ends at 1. After bum, bytes 5 and 8 to 15 are 0 and byte 4 is 1.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 1;
        // Returns 1 unconditionally.
        return 1;
    }
    
    /// <summary>
    /// Zeroes the first 12 bytes of gx, the same shape as bij.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe  gx* bun(gx* h) {
        (*((int*)(h))) = 0;
        (*((int*)((byte*)h + 4))) = 0;
        (*((int*)((byte*)h + 8))) = 0;
        // Returns the initialized object.
        return h;
    }
    
    /// Return Type: int
    public static unsafe    int buq(he* h) {
        
        // Like bti but byte 4 is left at 1 instead of 0.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 1;
        // Returns 1.
        return 1;
    }
    
    /// <summary>
    /// Zeroes offsets 0, 4 and 8 of hd as ints and returns it. It never reads the old contents.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe  hd* bur(hd* h) {
        (*((int*)(h))) = 0;
        (*((int*)((byte*)h + 4))) = 0;
        (*((int*)((byte*)h + 8))) = 0;
        // Returns the same pointer it received.
        return h;
    }
    
    /// <summary>
    /// Three-int zero fill for io, 12 bytes in total.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe  io* buu(io* h) {
        (*((int*)(h))) = 0;
        (*((int*)((byte*)h + 4))) = 0;
        (*((int*)((byte*)h + 8))) = 0;
        // Returns h after the fill.
        return h;
    }
    
    /// Return Type: int
    public static unsafe    int bux(ij* h) {
        
        // The ij counterpart of bii: byte 4 ends at 1, and byte 5 and bytes 8 to 15 end at 0.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 1;
        // Returns 1.
        return 1;
    }
    
    /// <summary>
    /// Zero-fills the first 12 bytes of ii.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe  ii* buy(ii* h) {
        (*((int*)(h))) = 0;
        (*((int*)((byte*)h + 4))) = 0;
        (*((int*)((byte*)h + 8))) = 0;
        // Returns the initialized object.
        return h;
    }
    
    /// Return Type: int
    public static unsafe    int bvb(ip* h) {
        
        // The ip counterpart of bii: byte 4 becomes 1 after the shared zeroing.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 1;
        // Returns 1 on its only path.
        return 1;
    }
    
    /// Return Type: void
    ///h: PD_CompOdbc*
    public static unsafe  void bwb(PD_CompOdbc* h) {
        // bwk runs on the whole PD_CompOdbc first.
        bwk(h);
        // The ports at 844, 472 and 260 are 128 bytes above bdr's offsets, with the same 372 and
        // 212 byte gaps. bxz uses identical offsets for PD_CompOleDB.
        crq(((PD_PubObjPort*)((byte*)h + 844)));
        // The ProcessPort follows the PubObjPort.
        crp(((PD_ProcessPort*)((byte*)h + 472)));
        // The DataPort is destroyed last; h itself is not freed.
        cro(((PD_DataPort*)((byte*)h + 260)));
    }
    
    /// Return Type: _Bool
    ///h: PD_CompOdbc*
    public static unsafe  byte bws(PD_CompOdbc* h) {
        PD_setUserError(0);
        // Byte at offset 112 of PD_CompOdbc, returned unnormalized.
        return  (*((byte*)h + 112)) ;
    }
    
    /// <summary>
    /// Returns the exported alc pointer after the error reset.
    /// </summary>
    public static unsafe  sbyte* bxb() {
        PD_setUserError(0);
        return   alc;
    }
    
    ///iStruct: PD_PubInterface*
    public static unsafe    int bxh(PD_PubInterface* iStruct) {
        
        // Fills iStruct from amx, amn and amo at offsets 0, 4 and 8, the layout bfk uses.
        PD_setUserError(0);
        (*((int*)(iStruct))) = amx;
        (*((int*)((byte*)iStruct + 4))) = amn;
        (*((int*)((byte*)iStruct + 8))) = amo;
        // Returns 1; a null iStruct is not checked.
        return 1;
    }
    
    /// Return Type: int
    ///h: PD_CompOdbc*
    ///pubMesg: PD_PublicObjMesg*
    public static unsafe    int bxl(PD_CompOdbc* h, PD_PublicObjMesg* pubMesg) {
        
        PD_setUserError(0);
        int result;
        // Same flow as bmg with the ODBC routine bwn: csk runs first, on h viewed as a
        // PD_ProcessComponent at the same address.
        result = csk(((PD_ProcessComponent*)(h)), pubMesg);
        // Results above 2 skip the program-message checks entirely and are returned as they are.
        if ((result > 2)) {
            return result;
        }
        // The message name is read through its import slot.
        if ((PD_strsEqual(csj(((PD_String*)(pubMesg))), (*__imp_PD_PUBMSG_INIT_PROGRAM), 0) != 0)) {
            // The init message triggers bwn.
            bwn(h);
            // A match returns 1 whatever csk produced, as long as that was not above 2.
            return 1;
        }
        // The end message is tested only after the init test failed, and it leads to the same bwn
        // call.
        if ((PD_strsEqual(csj(((PD_String*)(pubMesg))), (*__imp_PD_PUBMSG_END_PROGRAM), 0) != 0)) {
            // Identical handling to the init case.
            bwn(h);
            // Returns 1 after the end-message handling.
            return 1;
        }
        // Neither name matched, so csk's value, at most 2, is returned.
        return result;
    }
    
    /// Return Type: void
    ///h: PD_CompOleDB*
    public static unsafe  void bxz(PD_CompOleDB* h) {
        // byi runs on the whole PD_CompOleDB first.
        byi(h);
        // Same offsets as bwb: 844, 472 and 260, destroyed high to low.
        crq(((PD_PubObjPort*)((byte*)h + 844)));
        // The ProcessPort is second.
        crp(((PD_ProcessPort*)((byte*)h + 472)));
        // The DataPort is last; the object's own memory is untouched.
        cro(((PD_DataPort*)((byte*)h + 260)));
    }
    
    /// Return Type: _Bool
    ///h: PD_CompOleDB*
    public static unsafe  byte byq(PD_CompOleDB* h) {
        PD_setUserError(0);
        // Offset-112 byte for PD_CompOleDB.
        return  (*((byte*)h + 112)) ;
    }
    
    /// <summary>
    /// Returns the exported aod pointer after the error reset.
    /// </summary>
    public static unsafe  sbyte* byz() {
        PD_setUserError(0);
        return   aod;
    }
    
    ///iStruct: PD_PubInterface*
    public static unsafe    int bzf(PD_PubInterface* iStruct) {
        
        // Copies apz, app and apq into offsets 0, 4 and 8 of iStruct.
        PD_setUserError(0);
        (*((int*)(iStruct))) = apz;
        (*((int*)((byte*)iStruct + 4))) = app;
        (*((int*)((byte*)iStruct + 8))) = apq;
        // Returns 1 once the three slots are written.
        return 1;
    }
    
    /// Return Type: int
    ///h: PD_CompOleDB*
    ///pubMesg: PD_PublicObjMesg*
    public static unsafe    int bzj(PD_CompOleDB* h, PD_PublicObjMesg* pubMesg) {
        
        PD_setUserError(0);
        int result;
        // csk handles the message first. bzj only adds the byl call on the two program messages.
        result = csk(((PD_ProcessComponent*)(h)), pubMesg);
        // A result of 3 or more returns untouched, and byl does not run.
        if ((result > 2)) {
            return result;
        }
        // Init program: byl runs and 1 is returned, regardless of csk's value.
        if ((PD_strsEqual(csj(((PD_String*)(pubMesg))), (*__imp_PD_PUBMSG_INIT_PROGRAM), 0) != 0)) {
            // The same routine serves both program messages.
            byl(h);
            return 1;
        }
        // The end program message takes the same action.
        if ((PD_strsEqual(csj(((PD_String*)(pubMesg))), (*__imp_PD_PUBMSG_END_PROGRAM), 0) != 0)) {
            // byl again, as for init.
            byl(h);
            return 1;
        }
        // Any other message keeps csk's value.
        return result;
    }
    
    /// Return Type: void
    ///h: PD_CompPrint*
    public static unsafe  void bzp(PD_CompPrint* h) {
        // bzw runs on the whole PD_CompPrint first.
        bzw(h);
        // The offsets 708, 336 and 124 sit 8 bytes below bdr's, with the same 372 and 212 byte
        // gaps.
        crq(((PD_PubObjPort*)((byte*)h + 708)));
        // The ProcessPort is second.
        crp(((PD_ProcessPort*)((byte*)h + 336)));
        // The DataPort is last.
        cro(((PD_DataPort*)((byte*)h + 124)));
    }
    
    /// Return Type: int
    ///h: PD_CompPrint*
    public static unsafe    int caa(PD_CompPrint* h) {
        
        PD_setUserError(0);
        // Holds the 32-bit slot at offset 116, which this method treats as a GCHandle value.
        uint handleValue;
        System.Runtime.InteropServices.GCHandle handle;
        obvafen.PD_PrintMgr printMgr;
        // The slot is read as an int and reinterpreted as a uint. A 0 means no handle is held.
        handleValue = ((uint)(*((int*)((byte*)h + 116)))) ;
        // A zero slot skips the release, so a second call finds 0 and does nothing.
        if ((handleValue != 0)) {
            // Rebuilds the GCHandle from the stored value through IntPtr. The cast wraps the
            // existing handle rather than allocating a new one.
            handle = ((System.Runtime.InteropServices.GCHandle)(new System.IntPtr(handleValue))) ;
            // The as cast yields null instead of throwing when Target is not a PD_PrintMgr.
            printMgr = handle.Target as obvafen.PD_PrintMgr;
            // Free releases the handle so its target can be collected. A handle must not be freed
            // twice, and zeroing the slot on the next line keeps a later call from trying.
            handle.Free();
            (*((int*)((byte*)h + 116))) = 0;
        }
        // Returns 1 whether or not a handle was released.
        return 1;
    }
    
    /// Return Type: _Bool
    ///h: PD_CompPrint*
    public static unsafe  byte cab(PD_CompPrint* h) {
        PD_setUserError(0);
        // Offset-112 byte for PD_CompPrint. It sits just before the int slot at 116 that caa
        // clears.
        return  (*((byte*)h + 112)) ;
    }
    
    /// <summary>
    /// Returns the exported asw pointer after the error reset.
    /// </summary>
    public static unsafe  sbyte* cak() {
        PD_setUserError(0);
        return   asw;
    }
    
    ///iStruct: PD_PubInterface*
    public static unsafe    int caq(PD_PubInterface* iStruct) {
        
        // Copies aty, atv and atw into offsets 0, 4 and 8 of iStruct, in that order.
        PD_setUserError(0);
        (*((int*)(iStruct))) = aty;
        (*((int*)((byte*)iStruct + 4))) = atv;
        (*((int*)((byte*)iStruct + 8))) = atw;
        // No failure path; returns 1.
        return 1;
    }
    
    /// <summary>
    /// Offset-4 copy for ji; ceg reads the value back.
    /// </summary>
    public static unsafe  ji* caz(ji* h, ji* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns the destination.
        return h;
    }
    
    /// <summary>
    /// Offset-4 copy for jj. Bytes 0 to 3 of h are left untouched.
    /// </summary>
    public static unsafe  jj* cbb(jj* h, jj* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns h.
        return h;
    }
    
    /// Return Type: void
    public static unsafe  void cbi(jn* h) {
        // Forwards to cew with 0 and 0.
        cew(h, 0, 0);
    }
    
    /// <summary>
    /// Offset-4 copy for jo; ceq is the reader.
    /// </summary>
    public static unsafe  jo* cbl(jo* h, jo* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns the destination pointer.
        return h;
    }
    
    /// <summary>
    /// Offset-4 copy for jp.
    /// </summary>
    public static unsafe  jp* cbn(jp* h, jp* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns h so calls can chain.
        return h;
    }
    
    /// Return Type: void
    public static unsafe  void cbu(jt* h) {
        // Forwards to cfx with 0 and null.
        cfx(h, 0, null);
    }
    
    /// Return Type: void
    ///h: PD_CompFormula*
    public static unsafe  void cbx(PD_CompFormula* h) {
        // ccy runs on the whole PD_CompFormula first.
        ccy(h);
        // The offsets 772, 400 and 188 are 56 bytes above bdr's. ciw uses the same three offsets
        // for PD_CompFunc.
        crq(((PD_PubObjPort*)((byte*)h + 772)));
        // The ProcessPort is second.
        crp(((PD_ProcessPort*)((byte*)h + 400)));
        // The DataPort is last.
        cro(((PD_DataPort*)((byte*)h + 188)));
    }
    
    /// Return Type: float
    ///_X: float
    public static  float ceil(float _X) {
        // Float overload: it widens the argument to double and calls the msvcrt ceil. The inner
        // call binds to the double extern, not back to this method, because double has no implicit
        // conversion to float. ceil(2.1f) gives 3.0, which narrows to 3f.
        return ((float)(ceil(((double)(_X))))) ;
    }
    
    /// Return Type: float
    ///_X: float
    public static  float floor(float _X) {
        // Same widening pattern. floor(-2.5f) gives -3.0, narrowed to -3f, so negative values move
        // away from zero, unlike a cast to int, which would give -2.
        return ((float)(floor(((double)(_X))))) ;
    }
    
    /// Return Type: _Bool
    ///h: PD_CompFormula*
    public static unsafe  byte cdd(PD_CompFormula* h) {
        PD_setUserError(0);
        // Offset-112 byte for PD_CompFormula, returned as stored.
        return  (*((byte*)h + 112)) ;
    }
    
    /// <summary>
    /// Returns the exported axv pointer after the error reset.
    /// </summary>
    public static unsafe  sbyte* cdm() {
        PD_setUserError(0);
        return   axv;
    }
    
    ///iStruct: PD_PubInterface*
    public static unsafe    int cds(PD_PubInterface* iStruct) {
        
        // Copies azr, ayx and ayy into offsets 0, 4 and 8 of iStruct.
        PD_setUserError(0);
        (*((int*)(iStruct))) = azr;
        (*((int*)((byte*)iStruct + 4))) = ayx;
        (*((int*)((byte*)iStruct + 8))) = ayy;
        // Returns 1.
        return 1;
    }
    
    /// Return Type: unsigned int
    public static unsafe  uint ceg(ji* h) {
        // Unsigned read of the ji field that caz copies: a stored -1 gives 4294967295.
        return ((uint)(*((int*)((byte*)h + 4))));
    }
    
    /// Return Type: unsigned int
    public static unsafe  uint ceq(jo* h) {
        // Unsigned read of the jo field that cbl copies.
        return ((uint)(*((int*)((byte*)h + 4))));
    }
    
    /// Return Type: _Bool
    public static unsafe  byte cey(jn* h) {
        PD_setUserError(0);
        // Offset-28 byte for jn, returned unchanged.
        return  (*((byte*)h + 28)) ;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte cfg(jn* h) {
        PD_setUserError(0);
        // A 0 in byte 20 returns 1 at once.
        if (((*((byte*)h + 20)) == 0)) {
            return 1;
        }
        // Otherwise 1 only when the int at offset 12 is 0.
        return ((byte)((*((int*)((byte*)h + 12))) == 0 ? 1 : 0)) ;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte cfz(jt* h) {
        PD_setUserError(0);
        // Offset-28 byte for jt.
        return  (*((byte*)h + 28)) ;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte cgj(jt* h) {
        PD_setUserError(0);
        // Byte 20 at 0 gives 1 without reading offset 12.
        if (((*((byte*)h + 20)) == 0)) {
            return 1;
        }
        // With byte 20 set, a nonzero int at 12, for example 4, gives 0.
        return ((byte)((*((int*)((byte*)h + 12))) == 0 ? 1 : 0)) ;
    }
    
    /// Return Type: int
    public static unsafe    int chb(jl* h) {
        
        // Reset for jl: bytes 8 to 15 are zeroed as two ints, then bytes 5 and 4 are cleared.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 0;
        // Returns 1.
        return 1;
    }
    
    /// Return Type: int
    public static unsafe    int che(jl* h) {
        
        // Test-and-clear of byte 5 for jl. chb and chu both zero it.
        PD_setUserError(0);
        // A clear byte returns 0 and leaves jl as it was.
        if (((*((byte*)h + 5)) == 0)) {
            return 0;
        }
        (*((sbyte*)h + 5)) = 0;
        // Returns 1 after clearing, so the flag is consumed by one call.
        return 1;
    }
    
    /// Return Type: void
    ///i: unsigned int
    public static unsafe  void chk(jk* h, uint i, PD_FormulaNode** p) {
        (*((int*)(h))) = ((int)(i));
        (*((int*)((byte*)h + 4))) = ((int)(p));
    }
    
    /// Return Type: int
    public static unsafe    int chl(jr* h) {
        
        // Reset for jr in the same layout: offsets 8 and 12 go to 0, then bytes 5 and 4.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 0;
        // Returns 1.
        return 1;
    }
    
    /// Return Type: int
    public static unsafe    int cho(jr* h) {
        
        // Byte-5 test-and-clear for jr. chl and chy clear it.
        PD_setUserError(0);
        // Nothing is written when the byte is already 0, and 0 is returned.
        if (((*((byte*)h + 5)) == 0)) {
            return 0;
        }
        (*((sbyte*)h + 5)) = 0;
        // A set byte is cleared and 1 is returned.
        return 1;
    }
    
    /// Return Type: void
    ///i: unsigned int
    public static unsafe  void cht(jq* h, uint i, PD_FormulaNode* p) {
        (*((int*)(h))) = ((int)(i));
        (*((int*)((byte*)h + 4))) = ((int)(p));
    }
    
    /// Return Type: int
    public static unsafe    int chu(jl* h) {
        
        // Like chb but byte 4 ends at 1.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 1;
        // Returns 1 on the only path.
        return 1;
    }
    
    /// <summary>
    /// Zero-fills the first 12 bytes of jk as three ints.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe  jk* chv(jk* h) {
        (*((int*)(h))) = 0;
        (*((int*)((byte*)h + 4))) = 0;
        (*((int*)((byte*)h + 8))) = 0;
        // Returns the initialized pointer.
        return h;
    }
    
    /// Return Type: int
    public static unsafe    int chy(jr* h) {
        
        // Like chl but byte 4 ends at 1.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 1;
        // Returns 1.
        return 1;
    }
    
    /// <summary>
    /// Zero-fills the first 12 bytes of jq.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe  jq* chz(jq* h) {
        (*((int*)(h))) = 0;
        (*((int*)((byte*)h + 4))) = 0;
        (*((int*)((byte*)h + 8))) = 0;
        // Returns h after the fill.
        return h;
    }
    
    /// Return Type: void
    ///h: PD_PubObjComponent*
    public static unsafe  void ciu(PD_PubObjComponent* h) {
        // cvo runs on the whole PD_PubObjComponent first.
        cvo(h);
        // The offsets 692, 320 and 108 sit 24 bytes below bdr's, with the same 372 and 212 byte
        // gaps.
        crq(((PD_PubObjPort*)((byte*)h + 692)));
        // The ProcessPort is second.
        crp(((PD_ProcessPort*)((byte*)h + 320)));
        // The DataPort is last.
        cro(((PD_DataPort*)((byte*)h + 108)));
    }
    
    /// Return Type: void
    ///h: PD_CompFunc*
    public static unsafe  void ciw(PD_CompFunc* h) {
        // cjg runs on the whole PD_CompFunc first.
        cjg(h);
        // Same offsets as cbx: 772, 400 and 188, destroyed high to low.
        crq(((PD_PubObjPort*)((byte*)h + 772)));
        // The ProcessPort follows.
        crp(((PD_ProcessPort*)((byte*)h + 400)));
        // The DataPort is last; the object's own memory stays allocated.
        cro(((PD_DataPort*)((byte*)h + 188)));
    }
    
    /// Return Type: void
    ///h: PD_CompCallerState*
    public static unsafe  void cix(PD_CompCallerState* h) {
        // Only the PD_String at offset 28 is handed to cue; nothing else in the caller state is
        // touched here.
        cue(((PD_String*)((byte*)h + 28)));
    }
    
    /// Return Type: PD_CompCaller*
    ///h: PD_CompCaller*
    ///i: PD_CompCaller*
    public static unsafe  PD_CompCaller* ciy(PD_CompCaller* h, PD_CompCaller* i) {
        (*((byte*)h + 4)) = (*((byte*)i + 4));
        // Byte 4 is copied just before this call. The nested state at offset 8 goes through cvq
        // rather than a byte copy, and byte 48 follows, so the nested state fits in the 40 bytes
        // between them.
        cvq(((PD_CompCallerState*)((byte*)h + 8)), ((PD_CompCallerState*)((byte*)i + 8)));
        (*((byte*)h + 48)) = (*((byte*)i + 48));
        // Bytes 0 to 3 and 5 to 7 of h are not copied and keep their old contents.
        return h;
    }
    
    /// Return Type: void
    public static unsafe  void cjc(ks* h) {
        // Passes 256, 0 and null to ckt, whereas the other forwarding helpers pass 0 as their
        // first int.
        ckt(h, 256, 0, null);
    }
    
    /// Return Type: _Bool
    ///h: PD_CompFunc*
    public static unsafe  byte cjn(PD_CompFunc* h) {
        PD_setUserError(0);
        // Reads offset 136 rather than 112, unlike the other component boolean getters.
        return  (*((byte*)h + 136)) ;
    }
    
    /// Return Type: wchar_t*
    public static unsafe  char* cjq() {
        PD_setUserError(0);
        // Returns the exported wide pointer bbk after the error reset.
        return  bbk;
    }
    
    /// Return Type: wchar_t*
    public static unsafe  char* cjr() {
        PD_setUserError(0);
        // Returns the exported wide pointer bbo.
        return  bbo;
    }
    
    /// Return Type: wchar_t*
    public static unsafe  char* cjs() {
        PD_setUserError(0);
        // Returns the exported wide pointer bas.
        return  bas;
    }
    
    /// Return Type: void
    ///stepExecute: bool
    public static  void cjw(byte stepExecute) {
        // Overwrites bbc for the whole process, so the last caller's value wins. The byte is
        // stored as passed, without normalizing it to 0 or 1.
        bbc = stepExecute;
    }
    
    ///h: PD_CompFunc*
    ///lastProcPort: PD_ProcessPort**
    ///error: bool*
    ///exceptionMesg: PD_String*
    public static unsafe    int cjy(PD_CompFunc* h, PD_ProcessPort** lastProcPort, byte* error, PD_String* exceptionMesg) {
        
        PD_setUserError(0);
        // lastProcPort may be null, in which case the 32-bit value at offset 12 of h is not copied
        // out.
        if ((lastProcPort != null)) {
            (*((int*)(lastProcPort))) = (*((int*)((byte*)h + 12)));
        }
        (error[0]) = (*((byte*)h + 16));
        // error has already been written, with no null check, so it must point to a writable byte.
        // cty then receives exceptionMesg and the PD_String at offset 20 of h.
        cty(exceptionMesg, ((PD_String*)((byte*)h + 20)));
        // Returns 1 on every path, so the outputs rather than the return value carry the outcome.
        return 1;
    }
    
    ///h: PD_CompFunc*
    public static unsafe    int cka(PD_CompFunc* h) {
        
        // Resets the error and reports 1 without reading or writing h.
        PD_setUserError(0);
        return 1;
    }
    
    /// <summary>
    /// Returns the exported bbg pointer after the error reset.
    /// </summary>
    public static unsafe  sbyte* ckg() {
        PD_setUserError(0);
        return   bbg;
    }
    
    ///iStruct: PD_PubInterface*
    public static unsafe    int ckl(PD_PubInterface* iStruct) {
        
        // Copies bdf, bch and bci into offsets 0, 4 and 8 of iStruct.
        PD_setUserError(0);
        (*((int*)(iStruct))) = bdf;
        (*((int*)((byte*)iStruct + 4))) = bch;
        (*((int*)((byte*)iStruct + 8))) = bci;
        // Returns 1.
        return 1;
    }
    
    /// <summary>
    /// Zeroes the ints at offsets 28 and 32 of a ks and returns 1. Unlike the reset helpers, it
    /// leaves the flag bytes at 4 and 5 alone.
    /// </summary>
    public static unsafe    int ckv(ks* h) {
        
        PD_setUserError(0);
        (*((int*)((byte*)h + 28))) = 0;
        (*((int*)((byte*)h + 32))) = 0;
        return 1;
    }
    
    /// <summary>
    /// Offset-4 copy for kx; cmm reads the value back.
    /// </summary>
    public static unsafe  kx* ckx(kx* h, kx* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns the destination.
        return h;
    }
    
    /// <summary>
    /// Offset-4 copy for ky.
    /// </summary>
    public static unsafe  ky* ckz(ky* h, ky* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns h.
        return h;
    }
    
    /// Return Type: void
    public static unsafe  void clg(lc* h) {
        // Forwards to cmu with 0 and null.
        cmu(h, 0, null);
    }
    
    /// <summary>
    /// Offset-4 copy for ld; cml is the reader.
    /// </summary>
    public static unsafe  ld* cli(ld* h, ld* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns the destination pointer.
        return h;
    }
    
    /// <summary>
    /// Offset-4 copy for le.
    /// </summary>
    public static unsafe  le* clk(le* h, le* i) {
        (*((int*)((byte*)h + 4))) = (*((int*)((byte*)i + 4)));
        // Returns h for chaining.
        return h;
    }
    
    /// Return Type: unsigned int
    public static unsafe  uint cml(ld* h) {
        // Unsigned read of the ld field that cli copies.
        return ((uint)(*((int*)((byte*)h + 4))));
    }
    
    /// Return Type: unsigned int
    public static unsafe  uint cmm(kx* h) {
        // Unsigned read of the kx field that ckx copies: a stored -1 gives 4294967295.
        return ((uint)(*((int*)((byte*)h + 4))));
    }
    
    /// Return Type: _Bool
    public static unsafe  byte cmw(lc* h) {
        PD_setUserError(0);
        // Offset-28 byte for lc.
        return  (*((byte*)h + 28)) ;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte cne(lc* h) {
        PD_setUserError(0);
        // A 0 in byte 20 answers 1 straight away.
        if (((*((byte*)h + 20)) == 0)) {
            return 1;
        }
        // Otherwise the int at 12 must be 0 for a result of 1.
        return ((byte)((*((int*)((byte*)h + 12))) == 0 ? 1 : 0)) ;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte cnx(kv* h) {
        PD_setUserError(0);
        // Byte 28 of kv. cpq sets this byte to 1, so cnx returns 1 right after a cpq on the same
        // object.
        return  (*((byte*)h + 28)) ;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte coj(kv* h) {
        PD_setUserError(0);
        // A 0 in byte 20 gives 1 directly.
        if (((*((byte*)h + 20)) == 0)) {
            return 1;
        }
        // Unlike bop and its siblings, the int tested here sits at offset 16, not 12; a 0 there
        // gives 1.
        return ((byte)((*((int*)((byte*)h + 16))) == 0 ? 1 : 0)) ;
    }
    
    /// <summary>
    /// Copies byte 4, the kw member at offset 8 through cox, then the ints at 32 and 36. These are
    /// the same plain fields that cqn resets.
    /// </summary>
    public static unsafe  li* coz(li* h, li* i) {
        (*((byte*)h + 4)) = (*((byte*)i + 4));
        // cox handles the nested kw, which starts at offset 8 and ends before the int at 32.
        cox(((kw*)((byte*)h + 8)), ((kw*)((byte*)i + 8)));
        (*((int*)((byte*)h + 32))) = (*((int*)((byte*)i + 32)));
        (*((int*)((byte*)h + 36))) = (*((int*)((byte*)i + 36)));
        // Returns h; bytes 0 to 3 and 5 to 7 of h keep their old contents.
        return h;
    }
    
    /// Return Type: int
    public static unsafe    int cpm(la* h) {
        
        // Reset for la: bytes 8 to 15 are zeroed, then bytes 5 and 4 are cleared.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 0;
        // Returns 1.
        return 1;
    }
    
    /// Return Type: int
    public static unsafe    int cpp(la* h) {
        
        // Test-and-clear of byte 5 for la. cpm and cql both zero it.
        PD_setUserError(0);
        // Nothing is written when the byte is already 0, and 0 is returned.
        if (((*((byte*)h + 5)) == 0)) {
            return 0;
        }
        (*((sbyte*)h + 5)) = 0;
        // The byte is cleared before returning 1, so an immediate repeat returns 0.
        return 1;
    }
    
    /// <summary>
    /// Zeroes the ints at 32 and 36 of kv and sets byte 28 to 1, which cnx then reports. The byte
    /// is set to 1 whatever it held before.
    /// </summary>
    public static unsafe    int cpq(kv* h) {
        
        PD_setUserError(0);
        (*((int*)((byte*)h + 32))) = 0;
        (*((int*)((byte*)h + 36))) = 0;
        (*((sbyte*)h + 28)) = 1;
        // Returns 1.
        return 1;
    }
    
    /// Return Type: void
    ///i: unsigned int
    public static unsafe  void cpw(kz* h, uint i, kv* p) {
        (*((int*)(h))) = ((int)(i));
        (*((int*)((byte*)h + 4))) = ((int)(p));
    }
    
    /// Return Type: int
    public static unsafe    int cpx(lg* h) {
        
        // Reset for lg: two ints from offset 8 are zeroed, then bytes 5 and 4.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 0;
        // Returns 1.
        return 1;
    }
    
    /// Return Type: int
    public static unsafe    int cqa(lg* h) {
        
        // Byte-5 test-and-clear for lg. cpx and cqh both clear it.
        PD_setUserError(0);
        // Returns 0 without writing when the byte is 0.
        if (((*((byte*)h + 5)) == 0)) {
            return 0;
        }
        (*((sbyte*)h + 5)) = 0;
        // Returns 1 after zeroing the byte.
        return 1;
    }
    
    /// <summary>
    /// Sets byte 4 of kw to 1. cqd reads that byte back, so cqb followed by cqd yields 1.
    /// </summary>
    public static unsafe    int cqb(kw* h) {
        
        PD_setUserError(0);
        (*((sbyte*)h + 4)) = 1;
        // Returns 1.
        return 1;
    }
    
    /// Return Type: _Bool
    public static unsafe  byte cqd(kw* h) {
        PD_setUserError(0);
        // Returns byte 4 of kw as stored, the byte cqb sets.
        return  (*((byte*)h + 4)) ;
    }
    
    /// Return Type: void
    ///i: unsigned int
    public static unsafe  void cqg(lf* h, uint i, kw* p) {
        (*((int*)(h))) = ((int)(i));
        (*((int*)((byte*)h + 4))) = ((int)(p));
    }
    
    /// Return Type: int
    public static unsafe    int cqh(lg* h) {
        
        // Like cpx but byte 4 ends at 1.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 1;
        // Returns 1.
        return 1;
    }
    
    /// <summary>
    /// Zero-fills the first 12 bytes of kz as three ints.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe  kz* cqk(kz* h) {
        (*((int*)(h))) = 0;
        (*((int*)((byte*)h + 4))) = 0;
        (*((int*)((byte*)h + 8))) = 0;
        // Returns the initialized pointer.
        return h;
    }
    
    /// Return Type: int
    public static unsafe    int cql(la* h) {
        
        // Like cpm but byte 4 ends at 1.
        PD_setUserError(0);
        (*((int*)((byte*)h + 8))) = 0;
        (*((int*)((byte*)h + 8 + 4))) = 0;
        (*((sbyte*)h + 5)) = 0;
        (*((sbyte*)h + 4)) = 1;
        // Returns 1.
        return 1;
    }
    
    /// <summary>
    /// Zero-fills the first 12 bytes of lf.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName()]
    public static unsafe  lf* cqm(lf* h) {
        (*((int*)(h))) = 0;
        (*((int*)((byte*)h + 4))) = 0;
        (*((int*)((byte*)h + 8))) = 0;
        // Returns h after the fill.
        return h;
    }
    
    /// <summary>
    /// Zeroes the ints at 32 and 36 and sets byte 4 to 1. coz copies these same offsets, so a coz
    /// from this object afterwards carries the zeros and the 1.
    /// </summary>
    public static unsafe    int cqn(li* h) {
        
        PD_setUserError(0);
        (*((int*)((byte*)h + 32))) = 0;
        (*((int*)((byte*)h + 36))) = 0;
        (*((sbyte*)h + 4)) = 1;
        // Returns 1 on the only path.
        return 1;
    }
}
