/*
 * Binds the engine's native routines as extern methods and adds small managed helpers that read
 * and write engine records at fixed byte offsets. The helpers come in families: init helpers build
 * a record in place through the matching extern constructor; assign helpers copy a few fields from
 * a source record and return the destination; Id readers, flag readers and clear tests read single
 * fields; iterator helpers reset, restart and consume one shared layout. Many helpers first call
 * PD_setUserError(0) so an earlier error code does not outlive the call. PD_initPublicModule and
 * PD_closePublicModule add and remove the module's dictionary entry under the name held in the
 * component descriptor, and BN_getBookPrice asks a quote service for a price. Addresses are cast
 * to Int32 before offsets are added, so the offset arithmetic assumes 32-bit pointers.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

[SuppressUnmanagedCodeSecurity]
internal partial class Module
{
    /// <summary>
    /// Each extern has no managed body: MethodImplOptions.Unmanaged marks the implementation as
    /// native, and PreserveSig keeps the signature as declared, so Int32 and Byte results come back
    /// as raw values for the helpers below to test.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Int32 PD_reportStatus(Int32 p0, SByte* p1, UInt32 p2);
    /// <summary>
    /// The helpers below call this with 0 at entry to reset the error code before doing their own
    /// work.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern void PD_setUserError(Int32 p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void delete(void* p0);
    /// <summary>
    /// initMemory calls this with 0 as the second argument.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_Memory* constructMemory(PD_Memory* p0, UInt32 p1);
    /// <summary>
    /// Two overloads share this name. initString casts null to SByte*, and C# overload resolution
    /// therefore picks this one rather than the PD_String* copy form.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_String* constructString(PD_String* p0, SByte* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void destroyString(PD_String* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void deleteArray(void* p0);
    /// <summary>
    /// initVar uses this (Int32, Byte) form with 13 and 1, not the pointer-copy overload that
    /// shares the name.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_Var* constructVar(PD_Var* p0, Int32 p1, Byte p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void destroyVar(PD_Var* p0);
    /// <summary>
    /// initVarArr uses this form with 0, 13 and 1, which repeats initVar's last two values after a
    /// leading 0.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_VarArr* constructVarArr(PD_VarArr* p0, UInt32 p1, Int32 p2, Byte p3);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void destroyPubArg(PD_PubArg* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_VarArr* constructVarArr(PD_VarArr* p0, PD_VarArr* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_Var* constructVar(PD_Var* p0, PD_Var* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_String* constructString(PD_String* p0, PD_String* p1);
    /// <summary>
    /// assignPublicClass calls this with PD_PublicClass pointers recast as descriptor pointers, so
    /// that copy works only if the descriptor sits at the start of the class record.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_PublicClassDesc* assignPublicClassDesc(PD_PublicClassDesc* p0, PD_PublicClassDesc* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_ProcessComponent* constructProcessComponent(PD_ProcessComponent* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void destroyComponent(PD_Component* p0, Byte p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void destroyVersion(PD_Version* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void setPublicClassVersion(PD_PublicClassDesc* p0, PD_Version* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_Version* PD_mostRecentVersion(PD_Version* p0, PD_PubDescTable* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_ProcessComponent* assignProcessComponent(PD_ProcessComponent* p0, PD_ProcessComponent* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Byte processComponentsEqual(PD_ProcessComponent* p0, PD_ProcessComponent* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Byte PD_strsEqual(SByte* p0, SByte* p1, Byte p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_Var* assignVar(PD_Var* p0, PD_Var* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_String* assignString(PD_String* p0, PD_String* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_PubArg* assignPubArg(PD_PubArg* p0, PD_PubArg* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_ProcessPortCnx* assignProcessPortCnx(PD_ProcessPortCnx* p0, PD_ProcessPortCnx* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_DataPortCnx* assignDataPortCnx(PD_DataPortCnx* p0, PD_DataPortCnx* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Byte varsEqual(PD_Var* p0, PD_Var* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe SByte* PD_msg(UInt32 p0, UInt32 p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Byte stringsEqual(PD_String* p0, PD_String* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_PubArg* constructPubArg(PD_PubArg* p0, PD_PubArg* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Byte pubArgsEqual(PD_PubArg* p0, PD_PubArg* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Byte processPortCnxEqual(PD_ProcessPortCnx* p0, PD_ProcessPortCnx* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Byte dataPortCnxEqual(PD_DataPortCnx* p0, PD_DataPortCnx* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void* newArray(UInt32 p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void* @new(UInt32 p0);
    /// <summary>
    /// The length is a UInt32, so one call cannot pass a byte count above UInt32.MaxValue.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void* memmove(void* p0, void* p1, UInt32 p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_PubArg* constructPubArg(PD_PubArg* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_DataPortCnx* constructDataPortCnx(PD_DataPortCnx* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_ProcessPortCnx* constructProcessPortCnx(PD_ProcessPortCnx* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void destroyProcessComponent(PD_ProcessComponent* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Int32 getComponentStatus(PD_Component* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe SByte* getStringChars(PD_String* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Int32 PD_getUniqueComponentName(SByte* p0, PD_String* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe SByte* getVarChars(PD_Var* p0);
    /// <summary>
    /// This overload takes a Single, so a float argument binds here and a PD_Var* argument binds to
    /// the copy form.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_Var* assignVar(PD_Var* p0, Single p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Int32 getDataPortStatus(PD_DataPort* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe SByte* getPublicClassName(PD_PublicClassDesc* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void destroySCPEntry(PD_SCPEntry* p0);
    /// <summary>
    /// assignSCP calls this for the nested record at byte 276.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_WinDllEntryStruct* assignWinDllEntry(PD_WinDllEntryStruct* p0, PD_WinDllEntryStruct* p1);
    /// <summary>
    /// assignSCP calls this for the nested record at byte 8.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_SCPEntry* assignSCPEntry(PD_SCPEntry* p0, PD_SCPEntry* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void destroyPersistable(PD_Persistable* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void destroyPublicClass(PD_PublicClass* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void destroyCompIcon(PD_CompIcon* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void destroyCompEntry(PD_CompEntry* p0);
    /// <summary>
    /// registerComponent calls this with the descriptor name and a null entry.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Int32 PD_addCompDictionaryEntry(SByte* p0, PD_CompEntry* p1);
    /// <summary>
    /// This overload takes a raw char pointer. A PD_String* argument binds to the copy form
    /// instead.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_String* assignString(PD_String* p0, SByte* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_CompEntry* constructCompEntry(PD_CompEntry* p0);
    /// <summary>
    /// PD_closePublicModule calls this with the same descriptor name that registerComponent adds,
    /// so the two calls pair up.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Int32 PD_removeCompDictionaryEntry(SByte* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_SCPBitmapEntry* assignSCPBitmapEntry(PD_SCPBitmapEntry* p0, PD_SCPBitmapEntry* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_CompIcon* assignCompIcon(PD_CompIcon* p0, PD_CompIcon* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_CompEntry* assignCompEntry(PD_CompEntry* p0, PD_CompEntry* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Byte scpBitmapEntriesEqual(PD_SCPBitmapEntry* p0, PD_SCPBitmapEntry* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_CompIcon* constructCompIcon(PD_CompIcon* p0, PD_CompIcon* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Byte compIconsEqual(PD_CompIcon* p0, PD_CompIcon* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_CompEntry* constructCompEntry(PD_CompEntry* p0, PD_CompEntry* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Byte compEntriesEqual(PD_CompEntry* p0, PD_CompEntry* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_CompIcon* constructCompIcon(PD_CompIcon* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_Version* constructVersion(PD_Version* p0, PD_Version* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_Persistable* constructPersistable(PD_Persistable* p0, PD_Persistable* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Int32 releaseArray(void* p0, UInt32 p1, void* p2);
    /// <summary>
    /// The result is untyped. registerComponent and PD_closePublicModule both read a char pointer
    /// at byte 4 of it and use that as the dictionary key.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void* getCompDescriptor();
    /// <summary>
    /// This constructor and the ten after it take a target, a UInt32 and a Byte. Each matching init
    /// helper below passes 0 for both the UInt32 and the Byte.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Workspace* constructWorkspace(Workspace* p0, UInt32 p1, Byte p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe ArrayObject* constructArrayObject(ArrayObject* p0, UInt32 p1, Byte p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Graph* constructGraph(Graph* p0, UInt32 p1, Byte p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Edge* constructEdge(Edge* p0, UInt32 p1, Byte p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Operation* constructOperation(Operation* p0, UInt32 p1, Byte p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Preference* constructPreference(Preference* p0, UInt32 p1, Byte p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Variable* constructVariable(Variable* p0, UInt32 p1, Byte p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Factory* constructFactory(Factory* p0, UInt32 p1, Byte p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Child* constructChild(Child* p0, UInt32 p1, Byte p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Limit* constructLimit(Limit* p0, UInt32 p1, Byte p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe Operator* constructOperator(Operator* p0, UInt32 p1, Byte p2);

    /// <summary>
    /// Clears the error code and returns 1 whatever the record holds. The pointer i is never read,
    /// so a null argument also yields 1.
    /// </summary>
    public static unsafe Byte isPyramidClassValid(PD_PyramidClass* i)
    {
        PD_setUserError(0);

        return 1;
    }

    /// <summary>
    /// Copies no field. The source p is not read, and the destination comes back unchanged, so a
    /// caller gets i exactly as it passed it.
    /// </summary>
    public static unsafe PD_PyramidClass* assignPyramidClass(PD_PyramidClass* i, PD_PyramidClass* p)
    {

        return (i);
    }

    /// <summary>
    /// Builds the record in place with 0 as the constructor's second argument. The memory at i must
    /// already be allocated, and nothing is returned.
    /// </summary>
    public static unsafe void initMemory(PD_Memory* i)
    {
        constructMemory((i), 0);
    }

    /// <summary>
    /// Copies exactly two fields, the byte at offset 4 and the Int32 at offset 8. The destination's
    /// bytes 0–3 and 5–7 keep their old contents. Returning i matches the other assign helpers, so
    /// a result can be passed straight on.
    /// </summary>
    public static unsafe PD_OStream* assignOStream(PD_OStream* i, PD_OStream* p)
    {
        (*(Byte*)((Int32)i + 4)) = (*(Byte*)((Int32)p + 4));
        (*(Int32*)((Int32)i + 8)) = (*(Int32*)((Int32)p + 8));

        return (i);
    }

    /// <summary>
    /// Like assignPyramidClass, this reads nothing from p and returns i untouched.
    /// </summary>
    public static unsafe PD_Persistable* assignPersistable(PD_Persistable* i, PD_Persistable* p)
    {

        return (i);
    }

    /// <summary>
    /// Builds an empty string in place by passing a null char pointer to the SByte* constructor
    /// overload.
    /// </summary>
    public static unsafe void initString(PD_String* i)
    {
        constructString((i), (SByte*)null);
    }

    /// <summary>
    /// Copies nothing and returns the destination as given, the same shape as assignPersistable.
    /// </summary>
    public static unsafe PD_ClassVar* assignClassVar(PD_ClassVar* i, PD_ClassVar* p)
    {

        return (i);
    }

    /// <summary>
    /// Builds the variable in place with 13 and 1. initVarArr passes the same pair after its
    /// leading 0.
    /// </summary>
    public static unsafe void initVar(PD_Var* i)
    {
        constructVar((i), 13, 1);
    }

    /// <summary>
    /// Copies only the Int32 at offset 4, the field workspaceIdValue reads, and leaves bytes 0–3 of
    /// the destination alone. For example, a source holding 7 at offset 4 leaves the destination's
    /// Id value at 7.
    /// </summary>
    public static unsafe WorkspaceId* assignWorkspaceId(WorkspaceId* i, WorkspaceId* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// Same single-field copy at offset 4 as assignWorkspaceId, applied to a handle record.
    /// </summary>
    public static unsafe WorkspaceHandle* assignWorkspaceHandle(WorkspaceHandle* i, WorkspaceHandle* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// Builds a workspace in place with 0 and 0. With the flag byte at 20 zeroed, isWorkspaceClear
    /// would then report 1, if the constructor stores that byte.
    /// </summary>
    public static unsafe void initWorkspace(Workspace* i)
    {
        constructWorkspace((i), 0, 0);
    }

    /// <summary>
    /// Passes 0 first and then initVar's 13 and 1, so the array is built with the same trailing
    /// settings as a lone variable.
    /// </summary>
    public static unsafe void initVarArr(PD_VarArr* i)
    {
        constructVarArr((i), 0, 13, 1);
    }

    /// <summary>
    /// Copies the Id field at offset 4; arrayIdValue reads the same field back.
    /// </summary>
    public static unsafe ArrayId* assignArrayId(ArrayId* i, ArrayId* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// Same offset-4 copy, for array handles.
    /// </summary>
    public static unsafe ArrayHandle* assignArrayHandle(ArrayHandle* i, ArrayHandle* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// In-place build with 0 and 0, like initWorkspace.
    /// </summary>
    public static unsafe void initArrayObject(ArrayObject* i)
    {
        constructArrayObject((i), 0, 0);
    }

    /// <summary>
    /// Copies the Int32 at offset 4, which graphIdValue returns as unsigned.
    /// </summary>
    public static unsafe GraphId* assignGraphId(GraphId* i, GraphId* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// Offset-4 copy for graph handles. Bytes 0–3 stay with the destination.
    /// </summary>
    public static unsafe GraphHandle* assignGraphHandle(GraphHandle* i, GraphHandle* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// Constructs the graph in place with zero arguments.
    /// </summary>
    public static unsafe void initGraph(Graph* i)
    {
        constructGraph((i), 0, 0);
    }

    /// <summary>
    /// Offset-4 copy for edge Ids, read back by edgeIdValue.
    /// </summary>
    public static unsafe EdgeId* assignEdgeId(EdgeId* i, EdgeId* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// Offset-4 copy for edge handles.
    /// </summary>
    public static unsafe EdgeHandle* assignEdgeHandle(EdgeHandle* i, EdgeHandle* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// In-place build with 0 and 0.
    /// </summary>
    public static unsafe void initEdge(Edge* i)
    {
        constructEdge(i, 0, 0);
    }

    /// <summary>
    /// Offset-4 copy for operation Ids.
    /// </summary>
    public static unsafe OperationId* assignOperationId(OperationId* i, OperationId* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// Offset-4 copy for operation handles.
    /// </summary>
    public static unsafe OperationHandle* assignOperationHandle(OperationHandle* i, OperationHandle* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// In-place build with 0 and 0.
    /// </summary>
    public static unsafe void initOperation(Operation* i)
    {
        constructOperation((i), 0, 0);
    }

    /// <summary>
    /// Offset-4 copy for preference Ids.
    /// </summary>
    public static unsafe PreferenceId* assignPreferenceId(PreferenceId* i, PreferenceId* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// Offset-4 copy for preference handles.
    /// </summary>
    public static unsafe PreferenceHandle* assignPreferenceHandle(PreferenceHandle* i, PreferenceHandle* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// In-place build with 0 and 0.
    /// </summary>
    public static unsafe void initPreference(Preference* i)
    {
        constructPreference((i), 0, 0);
    }

    /// <summary>
    /// Offset-4 copy for variable Ids.
    /// </summary>
    public static unsafe VariableId* assignVariableId(VariableId* i, VariableId* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// Offset-4 copy for variable handles.
    /// </summary>
    public static unsafe VariableHandle* assignVariableHandle(VariableHandle* i, VariableHandle* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// In-place build with 0 and 0.
    /// </summary>
    public static unsafe void initVariable(Variable* i)
    {
        constructVariable((i), 0, 0);
    }

    /// <summary>
    /// Zeroes the first 12 bytes as three Int32 writes and returns i, so the record must be at
    /// least 12 bytes long. No constructor is called and no error code is reset.
    /// </summary>
    public static unsafe PD_PubInterface* initPubInterface(PD_PubInterface* i)
    {
        (*(Int32*)(i)) = 0;
        (*(Int32*)((Int32)i + 4)) = 0;
        (*(Int32*)((Int32)i + 8)) = 0;

        return (i);
    }

    /// <summary>
    /// Delegates the whole copy to assignPublicClassDesc by recasting both pointers. It returns the
    /// original class pointer, not the descriptor pointer that call gives back.
    /// </summary>
    public static unsafe PD_PublicClass* assignPublicClass(PD_PublicClass* i, PD_PublicClass* p)
    {
        assignPublicClassDesc((PD_PublicClassDesc*)(i), (PD_PublicClassDesc*)(p));

        return (i);
    }

    /// <summary>
    /// Clears the error code, then returns the raw byte at offset 652 of the record with no range
    /// check on the pointer.
    /// </summary>
    public static unsafe Byte getCompState(PD_CompFenvoNo* i)
    {
        PD_setUserError(0);

        return (*(Byte*)((Int32)i + 652));
    }

    /// <summary>
    /// Reads the signed Int32 at offset 4 and reinterprets it as UInt32, so no result is negative.
    /// For example, a stored -1 comes back as 4294967295.
    /// </summary>
    public static unsafe UInt32 graphIdValue(GraphId* i)
    {

        return ((UInt32)((*(Int32*)((Int32)i + 4))));
    }

    /// <summary>
    /// Offset-4 copy for factory Ids.
    /// </summary>
    public static unsafe FactoryId* assignFactoryId(FactoryId* i, FactoryId* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// Offset-4 copy for factory handles.
    /// </summary>
    public static unsafe FactoryHandle* assignFactoryHandle(FactoryHandle* i, FactoryHandle* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// In-place build with 0 and 0.
    /// </summary>
    public static unsafe void initFactory(Factory* i)
    {
        constructFactory((i), 0, 0);
    }

    /// <summary>
    /// Same unsigned reinterpretation of the offset-4 field as graphIdValue.
    /// </summary>
    public static unsafe UInt32 workspaceIdValue(WorkspaceId* i)
    {

        return ((UInt32)((*(Int32*)((Int32)i + 4))));
    }

    /// <summary>
    /// Unsigned read of offset 4. A stored 5 returns 5, and a stored -2 returns 4294967294.
    /// </summary>
    public static unsafe UInt32 arrayIdValue(ArrayId* i)
    {

        return ((UInt32)((*(Int32*)((Int32)i + 4))));
    }

    /// <summary>
    /// Unsigned read of the edge Id at offset 4.
    /// </summary>
    public static unsafe UInt32 edgeIdValue(EdgeId* i)
    {

        return ((UInt32)((*(Int32*)((Int32)i + 4))));
    }

    /// <summary>
    /// Unsigned read of the operation Id at offset 4.
    /// </summary>
    public static unsafe UInt32 operationIdValue(OperationId* i)
    {

        return ((UInt32)((*(Int32*)((Int32)i + 4))));
    }

    /// <summary>
    /// Unsigned read of the preference Id at offset 4.
    /// </summary>
    public static unsafe UInt32 preferenceIdValue(PreferenceId* i)
    {

        return ((UInt32)((*(Int32*)((Int32)i + 4))));
    }

    /// <summary>
    /// Unsigned read of the variable Id at offset 4.
    /// </summary>
    public static unsafe UInt32 variableIdValue(VariableId* i)
    {

        return ((UInt32)((*(Int32*)((Int32)i + 4))));
    }

    /// <summary>
    /// Unsigned read of the factory Id at offset 4.
    /// </summary>
    public static unsafe UInt32 factoryIdValue(FactoryId* i)
    {

        return ((UInt32)((*(Int32*)((Int32)i + 4))));
    }

    /// <summary>
    /// Returns the byte at offset 28 as stored. Unlike the clear test, it leaves the error code
    /// alone.
    /// </summary>
    public static unsafe Byte workspaceFlag(Workspace* i)
    {

        return ((*(Byte*)((Int32)i + 28)));
    }

    /// <summary>
    /// Decides in two steps. The byte at offset 20 is checked first, and the Int32 at offset 12 is
    /// read only when that byte is nonzero.
    /// </summary>
    public static unsafe Byte isWorkspaceClear(Workspace* i)
    {
        PD_setUserError(0);
        // A zero byte here ends the test with 1, so the count at offset 12 is ignored. For
        // example, byte 0 and count 3 gives 1.
        if ((*(Byte*)((Int32)i + 20)) == 0)
        {
            return (1);
        }

        // The byte at 20 is nonzero here, so the result is 1 only when the Int32 at 12 is zero.
        // Byte 1 and count 3 gives 0; byte 1 and count 0 gives 1.
        return ((Byte)((*(Int32*)((Int32)i + 12)) == 0 ? 1 : 0));
    }

    /// <summary>
    /// Reads the raw byte at offset 28, the same layout as workspaceFlag.
    /// </summary>
    public static unsafe Byte arrayObjectFlag(ArrayObject* i)
    {

        return ((*(Byte*)((Int32)i + 28)));
    }

    /// <summary>
    /// Same two-step test as isWorkspaceClear: a zero byte at 20 returns 1, otherwise the Int32 at
    /// 12 must be zero.
    /// </summary>
    public static unsafe Byte isArrayObjectClear(ArrayObject* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 20)) == 0)
        {
            return (1);
        }

        return ((Byte)((*(Int32*)((Int32)i + 12)) == 0 ? 1 : 0));
    }

    /// <summary>
    /// Raw byte at offset 28.
    /// </summary>
    public static unsafe Byte graphFlag(Graph* i)
    {

        return ((*(Byte*)((Int32)i + 28)));
    }

    /// <summary>
    /// Returns 1 when the byte at 20 is zero, or when it is nonzero and the Int32 at 12 is zero;
    /// otherwise 0.
    /// </summary>
    public static unsafe Byte isGraphClear(Graph* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 20)) == 0)
        {
            return (1);
        }

        return ((Byte)((*(Int32*)((Int32)i + 12)) == 0 ? 1 : 0));
    }

    /// <summary>
    /// Raw byte at offset 28.
    /// </summary>
    public static unsafe Byte edgeFlag(Edge* i)
    {

        return ((*(Byte*)((Int32)i + 28)));
    }

    /// <summary>
    /// Same two-step clear test over offsets 20 and 12.
    /// </summary>
    public static unsafe Byte isEdgeClear(Edge* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 20)) == 0)
        {
            return (1);
        }

        return ((Byte)((*(Int32*)((Int32)i + 12)) == 0 ? 1 : 0));
    }

    /// <summary>
    /// Raw byte at offset 28.
    /// </summary>
    public static unsafe Byte operationFlag(Operation* i)
    {

        return ((*(Byte*)((Int32)i + 28)));
    }

    /// <summary>
    /// Same clear test: the byte at 20 short-circuits to 1, and otherwise the Int32 at 12 decides.
    /// </summary>
    public static unsafe Byte isOperationClear(Operation* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 20)) == 0)
        {
            return (1);
        }

        return ((Byte)((*(Int32*)((Int32)i + 12)) == 0 ? 1 : 0));
    }

    /// <summary>
    /// Raw byte at offset 28.
    /// </summary>
    public static unsafe Byte preferenceFlag(Preference* i)
    {

        return ((*(Byte*)((Int32)i + 28)));
    }

    /// <summary>
    /// Same clear test over offsets 20 and 12.
    /// </summary>
    public static unsafe Byte isPreferenceClear(Preference* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 20)) == 0)
        {
            return (1);
        }

        return ((Byte)((*(Int32*)((Int32)i + 12)) == 0 ? 1 : 0));
    }

    /// <summary>
    /// Raw byte at offset 28.
    /// </summary>
    public static unsafe Byte variableFlag(Variable* i)
    {

        return ((*(Byte*)((Int32)i + 28)));
    }

    /// <summary>
    /// Same clear test over offsets 20 and 12.
    /// </summary>
    public static unsafe Byte isVariableClear(Variable* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 20)) == 0)
        {
            return (1);
        }

        return ((Byte)((*(Int32*)((Int32)i + 12)) == 0 ? 1 : 0));
    }

    /// <summary>
    /// Raw byte at offset 28.
    /// </summary>
    public static unsafe Byte factoryFlag(Factory* i)
    {

        return ((*(Byte*)((Int32)i + 28)));
    }

    /// <summary>
    /// Same clear test over offsets 20 and 12.
    /// </summary>
    public static unsafe Byte isFactoryClear(Factory* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 20)) == 0)
        {
            return (1);
        }

        return ((Byte)((*(Int32*)((Int32)i + 12)) == 0 ? 1 : 0));
    }

    /// <summary>
    /// Zeroes the 8 bytes at offsets 8–15 as two Int32 writes, then the bytes at 5 and 4, and
    /// always returns 1. It differs from restartVarIterator only in leaving byte 4 at 0 instead of
    /// 1.
    /// </summary>
    public static unsafe Int32 resetVarIterator(VarIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 0;

        return (1);
    }

    /// <summary>
    /// Treats the byte at offset 5 as a one-shot flag. When it is zero the call returns 0 and
    /// changes nothing. When it is nonzero the call clears it and returns 1, so two calls in a row
    /// return 1 and then 0. A reset or restart also zeroes this byte, so consume returns 0 right
    /// after either.
    /// </summary>
    public static unsafe Int32 consumeVarIterator(VarIterator* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 5)) == 0)
        {

            return (0);

        }
        (*(SByte*)((Int32)i + 5)) = 0;

        return (1);
    }

    /// <summary>
    /// Stores the index p0 at offset 0 and the pointer p1 at offset 4. Casting the pointer to Int32
    /// keeps only its low 32 bits. The Int32 at offset 8 is not touched; initVarItem zeroes it.
    /// </summary>
    public static unsafe void setVarItem(VarItem* i, UInt32 p0, PD_Var* p1)
    {
        (*(Int32*)i) = ((Int32)p0);
        (*(Int32*)((Int32)i + 4)) = ((Int32)p1);
    }

    /// <summary>
    /// Same reset as resetVarIterator: offsets 8–15, byte 5 and byte 4 go to zero, and the result
    /// is 1.
    /// </summary>
    public static unsafe Int32 resetStringIterator(StringIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 0;

        return (1);
    }

    /// <summary>
    /// One-shot consume of the flag byte at offset 5: returns 1 and clears it if set, else returns
    /// 0.
    /// </summary>
    public static unsafe Int32 consumeStringIterator(StringIterator* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 5)) == 0)
        {

            return (0);

        }
        (*(SByte*)((Int32)i + 5)) = 0;

        return (1);
    }

    /// <summary>
    /// Writes the index at offset 0 and the string pointer, cast to Int32, at offset 4.
    /// </summary>
    public static unsafe void setStringItem(StringItem* i, UInt32 p0, PD_String* p1)
    {
        (*(Int32*)i) = ((Int32)p0);
        (*(Int32*)((Int32)i + 4)) = ((Int32)p1);
    }

    /// <summary>
    /// Zeroes offsets 8–15 and bytes 5 and 4, and returns 1.
    /// </summary>
    public static unsafe Int32 resetPubArgIterator(PubArgIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 0;

        return (1);
    }

    /// <summary>
    /// Returns 0 if byte 5 is zero; otherwise clears byte 5 and returns 1.
    /// </summary>
    public static unsafe Int32 consumePubArgIterator(PubArgIterator* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 5)) == 0)
        {

            return (0);

        }
        (*(SByte*)((Int32)i + 5)) = 0;

        return (1);
    }

    /// <summary>
    /// Index at offset 0 and the argument pointer as Int32 at offset 4.
    /// </summary>
    public static unsafe void setPubArgItem(PubArgItem* i, UInt32 p0, PD_PubArg* p1)
    {
        (*(Int32*)i) = ((Int32)p0);
        (*(Int32*)((Int32)i + 4)) = ((Int32)p1);
    }

    /// <summary>
    /// Same reset layout: the two Int32 at 8 and 12 and the bytes at 5 and 4 are zeroed.
    /// </summary>
    public static unsafe Int32 resetFactoryIterator(FactoryIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 0;

        return (1);
    }

    /// <summary>
    /// One-shot consume of byte 5, the same as the other consume helpers.
    /// </summary>
    public static unsafe Int32 consumeFactoryIterator(FactoryIterator* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 5)) == 0)
        {

            return (0);

        }
        (*(SByte*)((Int32)i + 5)) = 0;

        return (1);
    }

    /// <summary>
    /// Index at offset 0 and the Factory pointer as Int32 at offset 4.
    /// </summary>
    public static unsafe void setFactoryItem(FactoryItem* i, UInt32 p0, Factory* p1)
    {
        (*(Int32*)i) = ((Int32)p0);
        (*(Int32*)((Int32)i + 4)) = ((Int32)p1);
    }

    /// <summary>
    /// Zeroes offsets 8–15, byte 5 and byte 4, and returns 1.
    /// </summary>
    public static unsafe Int32 resetIndexIterator(IndexIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 0;

        return (1);
    }

    /// <summary>
    /// Returns 0 when byte 5 is clear; otherwise clears it and returns 1.
    /// </summary>
    public static unsafe Int32 consumeIndexIterator(IndexIterator* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 5)) == 0)
        {

            return (0);

        }
        (*(SByte*)((Int32)i + 5)) = 0;

        return (1);
    }

    /// <summary>
    /// Stores the index and the address of the UInt32, cast to Int32, not the value it points at.
    /// </summary>
    public static unsafe void setIndexItem(IndexItem* i, UInt32 p0, UInt32* p1)
    {
        (*(Int32*)i) = ((Int32)p0);
        (*(Int32*)((Int32)i + 4)) = ((Int32)p1);
    }

    /// <summary>
    /// Same reset of offsets 8–15 and bytes 5 and 4.
    /// </summary>
    public static unsafe Int32 resetVariableIterator(VariableIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 0;

        return (1);
    }

    /// <summary>
    /// One-shot consume of byte 5.
    /// </summary>
    public static unsafe Int32 consumeVariableIterator(VariableIterator* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 5)) == 0)
        {

            return (0);

        }
        (*(SByte*)((Int32)i + 5)) = 0;

        return (1);
    }

    /// <summary>
    /// Index at offset 0 and the Variable pointer as Int32 at offset 4.
    /// </summary>
    public static unsafe void setVariableItem(VariableItem* i, UInt32 p0, Variable* p1)
    {
        (*(Int32*)i) = ((Int32)p0);
        (*(Int32*)((Int32)i + 4)) = ((Int32)p1);
    }

    /// <summary>
    /// Same reset layout, returning 1.
    /// </summary>
    public static unsafe Int32 resetProcessPortCnxIterator(ProcessPortCnxIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 0;

        return (1);
    }

    /// <summary>
    /// One-shot consume of byte 5.
    /// </summary>
    public static unsafe Int32 consumeProcessPortCnxIterator(ProcessPortCnxIterator* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 5)) == 0)
        {

            return (0);

        }
        (*(SByte*)((Int32)i + 5)) = 0;

        return (1);
    }

    /// <summary>
    /// Index at offset 0 and the connection pointer as Int32 at offset 4.
    /// </summary>
    public static unsafe void setProcessPortCnxItem(ProcessPortCnxItem* i, UInt32 p0, PD_ProcessPortCnx* p1)
    {
        (*(Int32*)i) = ((Int32)p0);
        (*(Int32*)((Int32)i + 4)) = ((Int32)p1);
    }

    /// <summary>
    /// Same reset layout, returning 1.
    /// </summary>
    public static unsafe Int32 resetDataPortCnxIterator(DataPortCnxIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 0;

        return (1);
    }

    /// <summary>
    /// One-shot consume of byte 5.
    /// </summary>
    public static unsafe Int32 consumeDataPortCnxIterator(DataPortCnxIterator* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 5)) == 0)
        {

            return (0);

        }
        (*(SByte*)((Int32)i + 5)) = 0;

        return (1);
    }

    /// <summary>
    /// Index at offset 0 and the connection pointer as Int32 at offset 4.
    /// </summary>
    public static unsafe void setDataPortCnxItem(DataPortCnxItem* i, UInt32 p0, PD_DataPortCnx* p1)
    {
        (*(Int32*)i) = ((Int32)p0);
        (*(Int32*)((Int32)i + 4)) = ((Int32)p1);
    }

    /// <summary>
    /// Clears the same fields as resetVarIterator but writes 1 to byte 4. The two calls therefore
    /// leave the iterator differing in that one byte, and consume's flag at byte 5 is zero after
    /// either.
    /// </summary>
    public static unsafe Int32 restartVarIterator(VarIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 1;

        return (1);
    }

    /// <summary>
    /// Zeroes three Int32, bytes 0–11, which covers setVarItem's two fields and the Int32 at offset
    /// 8 that setVarItem never writes.
    /// </summary>
    public static unsafe VarItem* initVarItem(VarItem* i)
    {
        (*(Int32*)(i)) = 0;
        (*(Int32*)((Int32)i + 4)) = 0;
        (*(Int32*)((Int32)i + 8)) = 0;

        return (i);
    }

    /// <summary>
    /// Restart for strings: offsets 8–15 and byte 5 zeroed, byte 4 set to 1.
    /// </summary>
    public static unsafe Int32 restartStringIterator(StringIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 1;

        return (1);
    }

    /// <summary>
    /// Zeroes bytes 0–11 and returns the item.
    /// </summary>
    public static unsafe StringItem* initStringItem(StringItem* i)
    {
        (*(Int32*)(i)) = 0;
        (*(Int32*)((Int32)i + 4)) = 0;
        (*(Int32*)((Int32)i + 8)) = 0;

        return (i);
    }

    /// <summary>
    /// Restart: same zeroing as the reset, with byte 4 set to 1.
    /// </summary>
    public static unsafe Int32 restartPubArgIterator(PubArgIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 1;

        return (1);
    }

    /// <summary>
    /// Zeroes bytes 0–11 and returns the item.
    /// </summary>
    public static unsafe PubArgItem* initPubArgItem(PubArgItem* i)
    {
        (*(Int32*)(i)) = 0;
        (*(Int32*)((Int32)i + 4)) = 0;
        (*(Int32*)((Int32)i + 8)) = 0;

        return (i);
    }

    /// <summary>
    /// Restart: same zeroing as the reset, with byte 4 set to 1.
    /// </summary>
    public static unsafe Int32 restartFactoryIterator(FactoryIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 1;

        return (1);
    }

    /// <summary>
    /// Zeroes bytes 0–11 and returns the item.
    /// </summary>
    public static unsafe FactoryItem* initFactoryItem(FactoryItem* i)
    {
        (*(Int32*)(i)) = 0;
        (*(Int32*)((Int32)i + 4)) = 0;
        (*(Int32*)((Int32)i + 8)) = 0;

        return (i);
    }

    /// <summary>
    /// Zeroes bytes 0–11 and returns the item.
    /// </summary>
    public static unsafe DataPortCnxItem* initDataPortCnxItem(DataPortCnxItem* i)
    {
        (*(Int32*)(i)) = 0;
        (*(Int32*)((Int32)i + 4)) = 0;
        (*(Int32*)((Int32)i + 8)) = 0;

        return (i);
    }

    /// <summary>
    /// Restart: same zeroing as the reset, with byte 4 set to 1.
    /// </summary>
    public static unsafe Int32 restartIndexIterator(IndexIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 1;

        return (1);
    }

    /// <summary>
    /// Zeroes bytes 0–11, clearing both the index and the stored address.
    /// </summary>
    public static unsafe IndexItem* initIndexItem(IndexItem* i)
    {
        (*(Int32*)(i)) = 0;
        (*(Int32*)((Int32)i + 4)) = 0;
        (*(Int32*)((Int32)i + 8)) = 0;

        return (i);
    }

    /// <summary>
    /// Restart: same zeroing as the reset, with byte 4 set to 1.
    /// </summary>
    public static unsafe Int32 restartVariableIterator(VariableIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 1;

        return (1);
    }

    /// <summary>
    /// Zeroes bytes 0–11 and returns the item.
    /// </summary>
    public static unsafe VariableItem* initVariableItem(VariableItem* i)
    {
        (*(Int32*)(i)) = 0;
        (*(Int32*)((Int32)i + 4)) = 0;
        (*(Int32*)((Int32)i + 8)) = 0;

        return (i);
    }

    /// <summary>
    /// Zeroes bytes 0–11 and returns the item.
    /// </summary>
    public static unsafe ProcessPortCnxItem* initProcessPortCnxItem(ProcessPortCnxItem* i)
    {
        (*(Int32*)(i)) = 0;
        (*(Int32*)((Int32)i + 4)) = 0;
        (*(Int32*)((Int32)i + 8)) = 0;

        return (i);
    }

    /// <summary>
    /// Restart: same zeroing as the reset, with byte 4 set to 1.
    /// </summary>
    public static unsafe Int32 restartProcessPortCnxIterator(ProcessPortCnxIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 1;

        return (1);
    }

    /// <summary>
    /// Restart: same zeroing as the reset, with byte 4 set to 1.
    /// </summary>
    public static unsafe Int32 restartDataPortCnxIterator(DataPortCnxIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 1;

        return (1);
    }

    /// <summary>
    /// Offset-4 copy for child Ids.
    /// </summary>
    public static unsafe ChildId* assignChildId(ChildId* i, ChildId* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// Offset-4 copy for child handles.
    /// </summary>
    public static unsafe ChildHandle* assignChildHandle(ChildHandle* i, ChildHandle* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// In-place build with 0 and 0.
    /// </summary>
    public static unsafe void initChild(Child* i)
    {
        constructChild((i), 0, 0);
    }

    /// <summary>
    /// Copies the bytes at 4 and 5 directly, then hands the nested records to their own assign
    /// routines. The destination's bytes 0–3 and 6–7 are not written.
    /// </summary>
    public static unsafe PD_SCP* assignSCP(PD_SCP* i, PD_SCP* p)
    {
        (*(Byte*)((Int32)i + 4)) = (*(Byte*)((Int32)p + 4));
        (*(Byte*)((Int32)i + 5)) = (*(Byte*)((Int32)p + 5));
        // The nested record at byte 8 is copied by assignSCPEntry rather than byte by byte, so
        // whatever that routine does for its own fields applies here.
        assignSCPEntry(((PD_SCPEntry*)((Int32)i + 8)), ((PD_SCPEntry*)((Int32)p + 8)));
        // The second nested record starts at byte 276, so the entry at byte 8 spans up to 268
        // bytes.
        assignWinDllEntry(((PD_WinDllEntryStruct*)((Int32)i + 276)), ((PD_WinDllEntryStruct*)((Int32)p + 276)));

        return (i);
    }

    /// <summary>
    /// Offset-4 copy for limit Ids.
    /// </summary>
    public static unsafe LimitId* assignLimitId(LimitId* i, LimitId* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// Offset-4 copy for limit handles.
    /// </summary>
    public static unsafe LimitHandle* assignLimitHandle(LimitHandle* i, LimitHandle* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// In-place build with 0 and 0.
    /// </summary>
    public static unsafe void initLimit(Limit* i)
    {
        constructLimit((i), 0, 0);
    }

    /// <summary>
    /// Offset-4 copy for operator Ids.
    /// </summary>
    public static unsafe OperatorId* assignOperatorId(OperatorId* i, OperatorId* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// Offset-4 copy for operator handles.
    /// </summary>
    public static unsafe OperatorHandle* assignOperatorHandle(OperatorHandle* i, OperatorHandle* p)
    {
        (*(Int32*)((Int32)i + 4)) = (*(Int32*)((Int32)p + 4));

        return (i);
    }

    /// <summary>
    /// In-place build with 0 and 0.
    /// </summary>
    public static unsafe void initOperator(Operator* i)
    {
        constructOperator((i), 0, 0);
    }

    /// <summary>
    /// Enters the component in the engine's dictionary under the name its descriptor holds at
    /// offset 4, the name that PD_closePublicModule removes. The files hold no content for the
    /// entry itself.
    /// </summary>
    public static unsafe Int32 registerComponent()
    {
        // The error code is reset before the dictionary call, so any error left afterwards comes
        // from that call.
        PD_setUserError(0);

        // Reads the name as a char pointer at descriptor byte 4 with no null check, so
        // getCompDescriptor must return a valid pointer. The dictionary call's status is returned
        // unchanged, and PD_initPublicModule maps it.
        return PD_addCompDictionaryEntry(*(SByte**)((byte*)getCompDescriptor() + 4), null);
    }

    /// <summary>
    /// Clears the error code and returns the constant 1. No input or state affects the result.
    /// </summary>
    public static uint PD_getPMF()
    {
        PD_setUserError(0);

        return 1;
    }

    /// <summary>
    /// Registers the component and maps the status: any value above 2 is returned as is, and every
    /// other value, including negatives, becomes 1. For example, 3 returns 3, 2 returns 1, and -4
    /// returns 1.
    /// </summary>
    public static Int32 PD_initPublicModule()
    {
        PD_setUserError(0);
        // Registration is the only work done here, so a failed add is seen only through this
        // result.
        Int32 _result = registerComponent();
        if (_result > 2)
        {

            return (_result);

        }

        return (1);
    }

    /// <summary>
    /// Removes the dictionary entry added at init and applies the same mapping: values above 2 pass
    /// through, and anything else becomes 1.
    /// </summary>
    public static unsafe Int32 PD_closePublicModule()
    {
        PD_setUserError(0);
        PD_setUserError(0);
        // The key is read from the same descriptor field that registerComponent uses, so removal
        // targets the entry that init added.
        Int32 _result = PD_removeCompDictionaryEntry(*(SByte**)((byte*)getCompDescriptor() + 4));
        if (_result > 2)
        {

            return (_result);

        }

        return (1);
    }

    /// <summary>
    /// Unsigned read of the child Id at offset 4.
    /// </summary>
    public static unsafe UInt32 childIdValue(ChildId* i)
    {

        return ((UInt32)((*(Int32*)((Int32)i + 4))));
    }

    /// <summary>
    /// Unsigned read of the limit Id at offset 4. For example, -1 reads as 4294967295.
    /// </summary>
    public static unsafe UInt32 limitIdValue(LimitId* i)
    {

        return ((UInt32)((*(Int32*)((Int32)i + 4))));
    }

    /// <summary>
    /// Unsigned read of the operator Id at offset 4.
    /// </summary>
    public static unsafe UInt32 operatorIdValue(OperatorId* i)
    {

        return ((UInt32)((*(Int32*)((Int32)i + 4))));
    }

    /// <summary>
    /// Raw byte at offset 28.
    /// </summary>
    public static unsafe Byte childFlag(Child* i)
    {

        return ((*(Byte*)((Int32)i + 28)));
    }

    /// <summary>
    /// Same clear test: the byte at 20 being zero gives 1; otherwise the Int32 at 12 must be zero.
    /// </summary>
    public static unsafe Byte isChildClear(Child* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 20)) == 0)
        {
            return (1);
        }

        return ((Byte)((*(Int32*)((Int32)i + 12)) == 0 ? 1 : 0));
    }

    /// <summary>
    /// Raw byte at offset 28.
    /// </summary>
    public static unsafe Byte limitFlag(Limit* i)
    {

        return ((*(Byte*)((Int32)i + 28)));
    }

    /// <summary>
    /// Same clear test over offsets 20 and 12.
    /// </summary>
    public static unsafe Byte isLimitClear(Limit* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 20)) == 0)
        {
            return (1);
        }

        return ((Byte)((*(Int32*)((Int32)i + 12)) == 0 ? 1 : 0));
    }

    /// <summary>
    /// Raw byte at offset 28.
    /// </summary>
    public static unsafe Byte operatorFlag(Operator* i)
    {

        return ((*(Byte*)((Int32)i + 28)));
    }

    /// <summary>
    /// Same clear test over offsets 20 and 12.
    /// </summary>
    public static unsafe Byte isOperatorClear(Operator* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 20)) == 0)
        {
            return (1);
        }

        return ((Byte)((*(Int32*)((Int32)i + 12)) == 0 ? 1 : 0));
    }

    /// <summary>
    /// Zeroes offsets 8–15 and bytes 5 and 4, and returns 1.
    /// </summary>
    public static unsafe Int32 resetBitmapEntryIterator(BitmapEntryIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 0;

        return (1);
    }

    /// <summary>
    /// One-shot consume of byte 5: returns 1 and clears it if set, else returns 0.
    /// </summary>
    public static unsafe Int32 consumeBitmapEntryIterator(BitmapEntryIterator* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 5)) == 0)
        {

            return (0);

        }
        (*(SByte*)((Int32)i + 5)) = 0;

        return (1);
    }

    /// <summary>
    /// Index at offset 0 and the bitmap-entry pointer as Int32 at offset 4.
    /// </summary>
    public static unsafe void setBitmapEntryItem(BitmapEntryItem* i, UInt32 p0, PD_SCPBitmapEntry* p1)
    {
        (*(Int32*)i) = ((Int32)p0);
        (*(Int32*)((Int32)i + 4)) = ((Int32)p1);
    }

    /// <summary>
    /// Same reset layout, returning 1.
    /// </summary>
    public static unsafe Int32 resetCompIconIterator(CompIconIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 0;

        return (1);
    }

    /// <summary>
    /// One-shot consume of byte 5.
    /// </summary>
    public static unsafe Int32 consumeCompIconIterator(CompIconIterator* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 5)) == 0)
        {

            return (0);

        }
        (*(SByte*)((Int32)i + 5)) = 0;

        return (1);
    }

    /// <summary>
    /// Index at offset 0 and the icon pointer as Int32 at offset 4.
    /// </summary>
    public static unsafe void setCompIconItem(CompIconItem* i, UInt32 p0, PD_CompIcon* p1)
    {
        (*(Int32*)i) = ((Int32)p0);
        (*(Int32*)((Int32)i + 4)) = ((Int32)p1);
    }

    /// <summary>
    /// Same reset layout, returning 1.
    /// </summary>
    public static unsafe Int32 resetCompEntryIterator(CompEntryIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 0;

        return (1);
    }

    /// <summary>
    /// One-shot consume of byte 5.
    /// </summary>
    public static unsafe Int32 consumeCompEntryIterator(CompEntryIterator* i)
    {
        PD_setUserError(0);
        if ((*(Byte*)((Int32)i + 5)) == 0)
        {

            return (0);

        }
        (*(SByte*)((Int32)i + 5)) = 0;

        return (1);
    }

    /// <summary>
    /// Index at offset 0 and the entry pointer as Int32 at offset 4.
    /// </summary>
    public static unsafe void setCompEntryItem(CompEntryItem* i, UInt32 p0, PD_CompEntry* p1)
    {
        (*(Int32*)i) = ((Int32)p0);
        (*(Int32*)((Int32)i + 4)) = ((Int32)p1);
    }

    /// <summary>
    /// Restart: same zeroing as the reset, with byte 4 set to 1.
    /// </summary>
    public static unsafe Int32 restartBitmapEntryIterator(BitmapEntryIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 1;

        return (1);
    }

    /// <summary>
    /// Zeroes bytes 0–11 and returns the item.
    /// </summary>
    public static unsafe BitmapEntryItem* initBitmapEntryItem(BitmapEntryItem* i)
    {
        (*(Int32*)(i)) = 0;
        (*(Int32*)((Int32)i + 4)) = 0;
        (*(Int32*)((Int32)i + 8)) = 0;

        return (i);
    }

    /// <summary>
    /// Restart: same zeroing as the reset, with byte 4 set to 1.
    /// </summary>
    public static unsafe Int32 restartCompIconIterator(CompIconIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 1;

        return (1);
    }

    /// <summary>
    /// Zeroes bytes 0–11 and returns the item.
    /// </summary>
    public static unsafe CompIconItem* initCompIconItem(CompIconItem* i)
    {
        (*(Int32*)(i)) = 0;
        (*(Int32*)((Int32)i + 4)) = 0;
        (*(Int32*)((Int32)i + 8)) = 0;

        return (i);
    }

    /// <summary>
    /// Restart: same zeroing as the reset, with byte 4 set to 1.
    /// </summary>
    public static unsafe Int32 restartCompEntryIterator(CompEntryIterator* i)
    {
        PD_setUserError(0);
        (*(Int32*)((Int32)i + 8)) = 0;
        (*(Int32*)((Int32)i + 8 + 4)) = 0;
        (*(SByte*)((Int32)i + 5)) = 0;
        (*(SByte*)((Int32)i + 4)) = 1;

        return (1);
    }

    /// <summary>
    /// Zeroes bytes 0–11 and returns the item.
    /// </summary>
    public static unsafe CompEntryItem* initCompEntryItem(CompEntryItem* i)
    {
        (*(Int32*)(i)) = 0;
        (*(Int32*)((Int32)i + 4)) = 0;
        (*(Int32*)((Int32)i + 8)) = 0;

        return (i);
    }

    /// <summary>
    /// Turns a native zero-terminated char pointer into a managed string and returns the price that
    /// BNQuoteService.getPrice gives for it. It does not touch the error code.
    /// </summary>
    public static unsafe float BN_getBookPrice(SByte* bookIBN)
    {

        // A null pointer returns -1 before any service object is created.
        if (((Int32)bookIBN == 0))
        {

            return (-1);

        }
        // A new service object is created on every call, so no state carries over between lookups.
        BNQuoteService q = new BNQuoteService();

        if (q == null)
        {

            return (-1);

        }

        // new string(SByte*) reads bytes up to the first zero byte, so the argument must be
        // zero-terminated. Whatever getPrice returns, or throws, reaches the caller unchanged.
        return (q.getPrice(new string(bookIBN)));
    }

}
