internal partial class Module {
    // The application's callback object and the component shown in the component viewer.
    internal static unsafe void* wu;
    internal static unsafe VP_Component* wx;

    // VP_uiLayerAppCallbackObjSetIP
    public static unsafe void VP_uiLayerAppCallbackObjSetIP(void* intPtr) {
        // The error status is cleared before the callback context is stored, so an earlier error
        // is not left over after a successful set.
        PD_setUserError(0);
        // This stores only the raw pointer. The memory it refers to must outlive every later use
        // through wu.
        wu = intPtr;
    }

    // ze - PD_CompVar destructor
    public static unsafe void ze(PD_CompVar* i) {
        // aeo runs on the whole record first, then the embedded members are handled. Reordering
        // these calls would handle members while the outer step still expects them to exist.
        aeo(i);
        // The embedded members are handled in descending offset order: 700, then 328, then 116.
        // These offsets must match the PD_CompVar layout exactly, or the routine will write over
        // the wrong bytes.
        adi((PD_PubObjPort*)((nuint)i + 700));
        adh((PD_ProcessPort*)((nuint)i + 328));
        adg((PD_DataPort*)((nuint)i + 116));
    }
    
    public static unsafe void zm(ip* i) {
        // This passes a fixed value of 256 together with two zeros to aey.
        aey(i, 256u, 0, 0);
    }

    // zq - copy the value at offset 4
    public static unsafe ir* zq(ir* i, ir* j) {
        *(int*)((nuint)i + 4) = *(int*)((nuint)j + 4);
        // Only the four bytes at offset 4 are copied. Bytes 0 to 3 of the destination stay as they
        // were.
        return i;
    }

    // zs - copy the value at offset 4
    public static unsafe it* zs(it* i, it* j) {
        *(int*)((nuint)i + 4) = *(int*)((nuint)j + 4);
        // This is the same single-field copy as zq, applied to it records.
        return i;
    }

    // zz - calls aat with flag=0
    public static unsafe void zz(iq* i) {
        // Both trailing arguments passed to aat are zero.
        aat(i, 0u, 0);
    }

    // VP_uiLayerCompViewerGetComp
    public static unsafe VP_Component* VP_uiLayerCompViewerGetComp() {
        PD_setUserError(0);
        // This returns whatever was last stored in wx, which can be null.
        return wx;
    }

    // aal - read value at offset 4
    public static unsafe uint aal(ir* i) {
        // This reads the same field at offset 4 that zq copies.
        return *(uint*)((nuint)i + 4);
    }

    // aav - read byte
    public static unsafe byte aav(iq* i) {
        PD_setUserError(0);
        // This is a raw read of the byte at offset 28, taken after the status is cleared.
        return *((byte*)((nuint)i + 28));
    }

    // abd - check empty
    public static unsafe byte abd(iq* i) {
        PD_setUserError(0);
        // If the byte at offset 20 is zero, the record counts as empty whatever the count holds.
        if (*((byte*)((nuint)i + 20)) == 0) {
            return 1;
        }
        // Otherwise the result is 1 only when the int at offset 12 is zero. For example, flag 1
        // with count 3 gives 0.
        return (byte)(*(int*)((nuint)i + 12) == 0 ? 1 : 0);
    }

    // abx - zero init
    public static unsafe int abx(iv* i) {
        // This clears the two ints at offsets 8 and 12 and the bytes at offsets 5 and 4. It
        // differs from acg only in the value written to byte 4.
        PD_setUserError(0);
        *(int*)((nuint)i + 8) = 0;
        *(int*)((nuint)i + 8 + 4) = 0;
        *((sbyte*)((nuint)i + 5)) = 0;
        *((sbyte*)((nuint)i + 4)) = 0;
        // This always returns 1.
        return 1;
    }

    // aca - clear flag
    public static unsafe int aca(iv* i) {
        PD_setUserError(0);
        // This returns 0 when byte 5 is already clear, so the caller can tell whether anything
        // changed.
        if (*((sbyte*)((nuint)i + 5)) == 0) {
            return 0;
        }
        *((sbyte*)((nuint)i + 5)) = 0;
        return 1;
    }

    // acf - set fields
    public static unsafe void acf(iu* j, uint i, PD_WForm** p) {
        *(int*)j = (int)i;
        *(int*)((nuint)j + 4) = (int)p;
    }

    // acg - init
    public static unsafe int acg(iv* i) {
        // This matches abx except that byte 4 becomes 1 instead of 0.
        PD_setUserError(0);
        *(int*)((nuint)i + 8) = 0;
        *(int*)((nuint)i + 8 + 4) = 0;
        *((sbyte*)((nuint)i + 5)) = 0;
        *((sbyte*)((nuint)i + 4)) = 1;
        return 1;
    }

    // ach - init iu
    [System.Runtime.CompilerServices.SpecialName]
    public static unsafe iu* ach(iu* i) {
        *(int*)i = 0;
        *(int*)((nuint)i + 4) = 0;
        *(int*)((nuint)i + 8) = 0;
        // All three ints at offsets 0, 4 and 8 are zeroed, and the same pointer is returned so the
        // call can be chained.
        return i;
    }
}
