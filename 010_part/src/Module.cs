/*
 * Gathers helpers that work on native objects through raw pointers and fixed byte offsets rather
 * than declared fields. Destroy helpers run a type's own teardown and then free the block only
 * when bit 0 of the flag is set. Component teardowns release three ports after the body. Copy
 * helpers chain from the most derived type down to a base that copies one 4-byte field at offset
 * 4, and some then copy an embedded part at offset 8. The rest reset player state, wrap ATL trace,
 * string, variant, handle and window-module bookkeeping, and read a WAVE file header: the file is
 * opened and parsed by gzr, repositioned by gzu and closed by gzw.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

internal class Module {
    /// <summary>
    /// Runs gis on b, then frees the block with delete only when bit 0 of h is set. b is returned
    /// either way: with h = 0 the caller gets a torn-down but still allocated object, and with h =
    /// 1 a pointer it must no longer use.
    /// </summary>
    public static unsafe void* gdw(gl* b, uint h) {
        gis(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    /// <summary>
    /// Calls hez on b with 0 and 0 and discards the pointer it returns.
    /// </summary>
    public static unsafe void gdy(gm* b) {
        hez(b, 0u, 0);
    }
    /// <summary>
    /// Tears down the body with hfd first, then the ports in the order PD_PubObjPort,
    /// PD_ProcessPort, PD_DataPort, at offsets 684, 312 and 100. Every component type in this file
    /// keeps the same spacing: the process port is 212 bytes after the data port and the
    /// PD_PubObjPort is 372 bytes after the process port (100 + 212 = 312, 312 + 372 = 684).
    /// </summary>
    public static unsafe void gea(PD_Component* b) {
        hfd(b);
        hfc((PD_PubObjPort*)((*(uint*)&b) + 684u));
        hfb((PD_ProcessPort*)((*(uint*)&b) + 312u));
        hfa((PD_DataPort*)((*(uint*)&b) + 100u));
    }
    /// <summary>
    /// Same teardown as gea for PD_DataComponent, with every port 8 bytes further in (108, 320,
    /// 692).
    /// </summary>
    public static unsafe void geb(PD_DataComponent* b) {
        hfe(b);
        hfc((PD_PubObjPort*)((*(uint*)&b) + 692u));
        hfb((PD_ProcessPort*)((*(uint*)&b) + 320u));
        hfa((PD_DataPort*)((*(uint*)&b) + 108u));
    }
    /// <summary>
    /// Same teardown as gea, with every port 16 bytes further in (116, 328, 700).
    /// </summary>
    public static unsafe void gec(PD_ProcessComponent* b) {
        hff(b);
        hfc((PD_PubObjPort*)((*(uint*)&b) + 700u));
        hfb((PD_ProcessPort*)((*(uint*)&b) + 328u));
        hfa((PD_DataPort*)((*(uint*)&b) + 116u));
    }
    /// <summary>
    /// Uses the same port offsets as geb (108, 320, 692), with hfg for the body.
    /// </summary>
    public static unsafe void ged(PD_PubObjComponent* b) {
        hfg(b);
        hfc((PD_PubObjPort*)((*(uint*)&b) + 692u));
        hfb((PD_ProcessPort*)((*(uint*)&b) + 320u));
        hfa((PD_DataPort*)((*(uint*)&b) + 108u));
    }
    /// <summary>
    /// Copy-assigns h into b. fmi leaves b unchanged, so the only state copied is the 4-byte value
    /// at offset 4, the same value that gkm reads. h is read without a null check, so it must point
    /// at a live object. b is returned for chaining.
    /// </summary>
    public static unsafe gn* gej(gn* b, gn* h) {
        fmi((PD_PyramidClass*)b, (PD_PyramidClass*)h);
        *(uint*)((*(uint*)&b) + 4u) = *(uint*)((*(uint*)&h) + 4u);
        return b;
    }
    /// <summary>
    /// Destroys b with gjj and frees it under the same bit-0 rule as gdw.
    /// </summary>
    public static unsafe void* gek(gn* b, uint h) {
        gjj(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    /// <summary>
    /// Copies only the gn part through gej; go adds no state of its own here.
    /// </summary>
    public static unsafe go* gem(go* b, go* h) {
        gej((gn*)b, (gn*)h);
        return b;
    }
    public static unsafe void* gen(go* b, uint h) {
        gjc(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    /// <summary>
    /// Copies the base part through gem, then hands the parts at offset 8 of b and h to geq.
    /// </summary>
    public static unsafe gr* ger(gr* b, gr* h) {
        gem((go*)b, (go*)h);
        gr* i;
        // Offset 8 is added only to a non-null h, so geq receives null rather than address 8 when
        // h is null.
        if (h != null) {
            i = (gr*)((*(uint*)&h) + 8u);
        } else {
            i = null;
        }
        geq((gq*)((*(uint*)&b) + 8u), (gq*)i);
        return b;
    }
    public static unsafe void* ges(gr* b, uint h) {
        gjb(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    public static unsafe void gev(gs* b) {
        hfh(b, 0u, 0);
    }
    /// <summary>
    /// Same copy as gej for gt: only the value at offset 4, which gkn reads, moves from h to b.
    /// </summary>
    public static unsafe gt* gew(gt* b, gt* h) {
        fmi((PD_PyramidClass*)b, (PD_PyramidClass*)h);
        *(uint*)((*(uint*)&b) + 4u) = *(uint*)((*(uint*)&h) + 4u);
        return b;
    }
    public static unsafe void* gex(gt* b, uint h) {
        gjs(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    public static unsafe gu* gez(gu* b, gu* h) {
        gew((gt*)b, (gt*)h);
        return b;
    }
    public static unsafe void* gfa(gu* b, uint h) {
        gjl(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    /// <summary>
    /// Same shape as ger: the base part goes through gez, then the parts at offset 8 go to gfd, and
    /// a null h becomes a null second argument.
    /// </summary>
    public static unsafe gx* gfe(gx* b, gx* h) {
        gez((gu*)b, (gu*)h);
        gx* i;
        if (h != null) {
            i = (gx*)((*(uint*)&h) + 8u);
        } else {
            i = null;
        }
        gfd((gw*)((*(uint*)&b) + 8u), (gw*)i);
        return b;
    }
    public static unsafe void* gff(gx* b, uint h) {
        gjk(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    public static unsafe void gfh(gy* b) {
        hfi(b, 0u, 0);
    }
    /// <summary>
    /// Unlike gej and gew, this copies nothing: the whole assignment is fmi, which returns b
    /// unchanged.
    /// </summary>
    public static unsafe PD_WinTimerHandler* gfi(PD_WinTimerHandler* b, PD_WinTimerHandler* h) {
        fmi((PD_PyramidClass*)b, (PD_PyramidClass*)h);
        return b;
    }
    /// <summary>
    /// Deleting wrapper around gfn. gfn does the teardown, and this method only adds the bit-0
    /// free.
    /// </summary>
    public static unsafe void* gfl(PD_CompAudioPlayer* b, uint h) {
        gfn(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    /// <summary>
    /// Tears down the body with gls, then the ports at 748, 376 and 164. The data port at 164 lies
    /// just past the player fields that glv resets (124 to 156).
    /// </summary>
    public static unsafe void gfn(PD_CompAudioPlayer* b) {
        gls(b);
        hfc((PD_PubObjPort*)((*(uint*)&b) + 748u));
        hfb((PD_ProcessPort*)((*(uint*)&b) + 376u));
        hfa((PD_DataPort*)((*(uint*)&b) + 164u));
    }
    public static unsafe void* gfq(PD_CompCDPlayer* b, uint h) {
        gfs(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    /// <summary>
    /// Tears down the body with gon, then the ports at 764, 392 and 180, above the fields that goq
    /// resets (120 to 172).
    /// </summary>
    public static unsafe void gfs(PD_CompCDPlayer* b) {
        gon(b);
        hfc((PD_PubObjPort*)((*(uint*)&b) + 764u));
        hfb((PD_ProcessPort*)((*(uint*)&b) + 392u));
        hfa((PD_DataPort*)((*(uint*)&b) + 180u));
    }
    public static unsafe void* gfv(PD_CompDVDPlayer* b, uint h) {
        gfx(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    /// <summary>
    /// Tears down the body with grz, then the ports at 732, 360 and 148.
    /// </summary>
    public static unsafe void gfx(PD_CompDVDPlayer* b) {
        grz(b);
        hfc((PD_PubObjPort*)((*(uint*)&b) + 732u));
        hfb((PD_ProcessPort*)((*(uint*)&b) + 360u));
        hfa((PD_DataPort*)((*(uint*)&b) + 148u));
    }
    public static unsafe void* gga(PD_CompImageViewer* b, uint h) {
        ggc(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    /// <summary>
    /// Uses the same port offsets as gfx (732, 360, 148), with gue for the body.
    /// </summary>
    public static unsafe void ggc(PD_CompImageViewer* b) {
        gue(b);
        hfc((PD_PubObjPort*)((*(uint*)&b) + 732u));
        hfb((PD_ProcessPort*)((*(uint*)&b) + 360u));
        hfa((PD_DataPort*)((*(uint*)&b) + 148u));
    }
    public static unsafe void* ggf(PD_CompVideoPlayer* b, uint h) {
        ggh(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    /// <summary>
    /// Tears down the body with gvn, then the ports at 780, 408 and 196, above the fields that gvt
    /// resets (168 to 188).
    /// </summary>
    public static unsafe void ggh(PD_CompVideoPlayer* b) {
        gvn(b);
        hfc((PD_PubObjPort*)((*(uint*)&b) + 780u));
        hfb((PD_ProcessPort*)((*(uint*)&b) + 408u));
        hfa((PD_DataPort*)((*(uint*)&b) + 196u));
    }
    public static unsafe void* ggk(PD_CompWavePlayer* b, uint h) {
        ggm(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    /// <summary>
    /// Tears down the body with gxt, then the ports at 708, 336 and 124.
    /// </summary>
    public static unsafe void ggm(PD_CompWavePlayer* b) {
        gxt(b);
        hfc((PD_PubObjPort*)((*(uint*)&b) + 708u));
        hfb((PD_ProcessPort*)((*(uint*)&b) + 336u));
        hfa((PD_DataPort*)((*(uint*)&b) + 124u));
    }
    /// <summary>
    /// Same copy as gej for hg: fmi does nothing, and the value at offset 4 that gkx reads is
    /// copied.
    /// </summary>
    public static unsafe hg* gjt(hg* b, hg* h) {
        fmi((PD_PyramidClass*)b, (PD_PyramidClass*)h);
        *(uint*)((*(uint*)&b) + 4u) = *(uint*)((*(uint*)&h) + 4u);
        return b;
    }
    public static unsafe void* gju(hg* b, uint h) {
        gkw(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    public static unsafe hh* gjw(hh* b, hh* h) {
        gjt((hg*)b, (hg*)h);
        return b;
    }
    public static unsafe void* gjx(hh* b, uint h) {
        gkp(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    /// <summary>
    /// Copies the base part through gjw, then passes the parts at offset 8 to gka, with null in
    /// place of h's part when h is null.
    /// </summary>
    public static unsafe hk* gkb(hk* b, hk* h) {
        gjw((hh*)b, (hh*)h);
        hk* i;
        if (h != null) {
            i = (hk*)((*(uint*)&h) + 8u);
        } else {
            i = null;
        }
        gka((hj*)((*(uint*)&b) + 8u), (hj*)i);
        return b;
    }
    public static unsafe void* gkc(hk* b, uint h) {
        gko(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    public static unsafe void gke(hf* b) {
        hgh(b, 0u, 0);
    }
    /// <summary>
    /// gkf through gkx each return the 4-byte value at offset 4 of their object without a null
    /// check. For gn, gt, hg and jb this is the field that the matching copy method transfers.
    /// </summary>
    public static unsafe uint gkf(ex* b) {
        return *(uint*)((*(uint*)&b) + 4u);
    }
    public static unsafe uint gkg(fd* b) {
        return *(uint*)((*(uint*)&b) + 4u);
    }
    public static unsafe uint gkh(fj* b) {
        return *(uint*)((*(uint*)&b) + 4u);
    }
    public static unsafe uint gki(fp* b) {
        return *(uint*)((*(uint*)&b) + 4u);
    }
    public static unsafe uint gkj(fv* b) {
        return *(uint*)((*(uint*)&b) + 4u);
    }
    public static unsafe uint gkk(gb* b) {
        return *(uint*)((*(uint*)&b) + 4u);
    }
    public static unsafe uint gkl(gh* b) {
        return *(uint*)((*(uint*)&b) + 4u);
    }
    public static unsafe uint gkm(gn* b) {
        return *(uint*)((*(uint*)&b) + 4u);
    }
    public static unsafe uint gkn(gt* b) {
        return *(uint*)((*(uint*)&b) + 4u);
    }
    public static unsafe uint gkx(hg* b) {
        return *(uint*)((*(uint*)&b) + 4u);
    }
    public static unsafe void glj(PD_VectorArr* b) {
        hhe(b, 0u);
    }
    /// <summary>
    /// Calls hhf on b with 4 and 4 and discards the result.
    /// </summary>
    public static unsafe void glk(PD_Matrix* b) {
        hhf(b, 4u, 4u);
    }
    /// <summary>
    /// Resets the audio player's state. The string at 124 goes through hac with 0, the fields from
    /// 136 to 148 are zeroed, 152 becomes 1000 and the byte at 156 becomes 1. All offsets stay
    /// below the data port at 164, so the ports are untouched.
    /// </summary>
    public static unsafe void glv(PD_CompAudioPlayer* b) {
        hac((PD_StringW*)((*(uint*)&b) + 124u), 0);
        *(uint*)((*(uint*)&b) + 136u) = 0u;
        *(byte*)((*(uint*)&b) + 140u) = 0;
        *(byte*)((*(uint*)&b) + 141u) = 0;
        *(uint*)((*(uint*)&b) + 144u) = 0u;
        *(uint*)((*(uint*)&b) + 148u) = 0u;
        *(uint*)((*(uint*)&b) + 152u) = 1000u;
        *(byte*)((*(uint*)&b) + 156u) = 1;
    }
    /// <summary>
    /// Same copy as gej for jb: only the value at offset 4, read by gno, moves across.
    /// </summary>
    public static unsafe jb* gmf(jb* b, jb* h) {
        fmi((PD_PyramidClass*)b, (PD_PyramidClass*)h);
        *(uint*)((*(uint*)&b) + 4u) = *(uint*)((*(uint*)&h) + 4u);
        return b;
    }
    public static unsafe void* gmg(jb* b, uint h) {
        gnn(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    public static unsafe jc* gmi(jc* b, jc* h) {
        gmf((jb*)b, (jb*)h);
        return b;
    }
    public static unsafe void* gmj(jc* b, uint h) {
        gng(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    /// <summary>
    /// Copies the base part through gmi, then passes the parts at offset 8 to gmm, with null in
    /// place of h's part when h is null.
    /// </summary>
    public static unsafe jf* gmn(jf* b, jf* h) {
        gmi((jc*)b, (jc*)h);
        jf* i;
        if (h != null) {
            i = (jf*)((*(uint*)&h) + 8u);
        } else {
            i = null;
        }
        gmm((je*)((*(uint*)&b) + 8u), (je*)i);
        return b;
    }
    public static unsafe void* gmo(jf* b, uint h) {
        gnf(b);
        if ((h & 1u) != 0u) {
            delete(b);
        }
        return b;
    }
    public static unsafe void gmq(ja* b) {
        hig(b, 0u, 0);
    }
    public static unsafe uint gno(jb* b) {
        return *(uint*)((*(uint*)&b) + 4u);
    }
    /// <summary>
    /// Resets the CD player fields from 120 to 172. Most become 0; 148, 156 and 160 are set to
    /// 1000, and the bytes at 152 and 153 are set to 1. The last write, the byte at 172, stays
    /// below the data port at 180.
    /// </summary>
    public static unsafe void goq(PD_CompCDPlayer* b) {
        *(uint*)((*(uint*)&b) + 120u) = 0u;
        *(byte*)((*(uint*)&b) + 124u) = 0;
        *(byte*)((*(uint*)&b) + 125u) = 0;
        *(uint*)((*(uint*)&b) + 128u) = 0u;
        *(uint*)((*(uint*)&b) + 132u) = 0u;
        *(uint*)((*(uint*)&b) + 136u) = 0u;
        *(uint*)((*(uint*)&b) + 140u) = 0u;
        *(uint*)((*(uint*)&b) + 144u) = 0u;
        *(uint*)((*(uint*)&b) + 148u) = 1000u;
        *(byte*)((*(uint*)&b) + 152u) = 1;
        *(byte*)((*(uint*)&b) + 153u) = 1;
        *(uint*)((*(uint*)&b) + 156u) = 1000u;
        *(uint*)((*(uint*)&b) + 160u) = 1000u;
        *(uint*)((*(uint*)&b) + 164u) = 0u;
        *(uint*)((*(uint*)&b) + 168u) = 0u;
        *(byte*)((*(uint*)&b) + 172u) = 0;
    }
    /// <summary>
    /// Narrows both the slot and the new pointer to 32-bit ints for InterlockedExchange, so the
    /// exchange covers 4 bytes. The previous 4-byte value is returned as a pointer.
    /// </summary>
    public static unsafe void* InterlockedExchangePointer(void** pp, void* pNew) {
        return (void*)InterlockedExchange((int*)pp, (int)pNew);
    }
    public static uint gqg() {
        return 3;
    }
    /// <summary>
    /// Passes the 4-byte value at offset 4 of the CTrace object as the first AtlTraceVA argument,
    /// and forwards file, line, category, level, format and argument list unchanged.
    /// </summary>
    public static unsafe void gqi(ATL.CTrace* b, sbyte* pszFileName, int nLine, uint dwCategory, uint nLevel, sbyte* pszFmt, sbyte* args) {
        AtlTraceVA(*(uint*)((*(uint*)&b) + 4u), pszFileName, nLine, dwCategory, nLevel, pszFmt, args);
    }
    /// <summary>
    /// Fills a file-and-line record in place: the file-name pointer, narrowed to 4 bytes, goes at
    /// offset 0 and the line number at 4. Only the pointer is stored, so the string must outlive
    /// the record.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.CTraceFileAndLineInfo* gqj(ATL.CTraceFileAndLineInfo* b, sbyte* pszFileName, int nLineNo) {
        *(uint*)((*(uint*)&b) + 0u) = (uint)pszFileName;
        *(int*)((*(uint*)&b) + 4u) = nLineNo;
        return b;
    }
    /// <summary>
    /// Returns the first 4 bytes of the category object.
    /// </summary>
    public static unsafe uint gqk(ATL.CTraceCategory* b) {
        return *(uint*)b;
    }
    /// <summary>
    /// Raises the exception with no arguments: the count is 0 and the array pointer is null.
    /// </summary>
    public static unsafe void gql(uint dwExceptionCode, uint dwExceptionFlags) {
        RaiseException(dwExceptionCode, dwExceptionFlags, 0u, null);
    }
    /// <summary>
    /// Stores hr as the exception's only state, at offset 0.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.CAtlException* gqm(ATL.CAtlException* b, int hr) {
        *(uint*)((*(uint*)&b) + 0u) = (uint)hr;
        return b;
    }
    /// <summary>
    /// Only zero-fills the 24-byte block; no initialising call is made here.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.CComCriticalSection* gqo(ATL.CComCriticalSection* b) {
        memset(b, 0, 24u);
        return b;
    }
    /// <summary>
    /// Deletes the critical section and always reports 0.
    /// </summary>
    public static unsafe int gqp(ATL.CComCriticalSection* b) {
        DeleteCriticalSection((_RTL_CRITICAL_SECTION*)b);
        return 0;
    }
    /// <summary>
    /// Returns the instance handle stored at offset 4.
    /// </summary>
    public static unsafe HINSTANCE__* gqq(ATL.CAtlBaseModule* b) {
        return *(HINSTANCE__**)((*(uint*)&b) + 4u);
    }
    /// <summary>
    /// Copy-constructs from lp by handing gtc the interface pointer held in lp's first field. Any
    /// reference handling is left to gtc.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.ke* gqr(ATL.ke* b, ATL.ke* lp) {
        gtc((ATL.la*)b, *(IUnknown**)lp);
        return b;
    }
    /// <summary>
    /// Same as gqr, but goes through gte, which forwards to gtl.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.kf* gqs(ATL.kf* b, ATL.kf* lp) {
        gte((ATL.kg*)b, *(IUnknown**)lp);
        return b;
    }
    public static unsafe void gqt(ATL.kg* b) {
        gtf((ATL.lb*)b);
    }
    /// <summary>
    /// Copies src's string through gqv into b's only field.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.CComBSTR* gqu(ATL.CComBSTR* b, ATL.CComBSTR* src) {
        *(uint*)((*(uint*)&b) + 0u) = (uint)gqv(src);
        // gqw is true when src holds no string, so gqn is called only when src had a string and
        // the copy came back 0. Example: src pointer 0 gives b = 0 and no call; src set but copy 0
        // gives gqn(-2147024882).
        if (!gqw(src) && (*(int*)((*(uint*)&b) + 0u)) == 0) {
            gqn(-2147024882);
        }
        return b;
    }
    /// <summary>
    /// True when the string pointer at offset 0 is 0, meaning b holds no string.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    public static unsafe bool gqw(ATL.CComBSTR* b) {
        return (*(uint*)((*(uint*)&b) + 0u)) == 0;
    }
    /// <summary>
    /// The type tag at offset 0 is cleared before copying, so VariantCopy finds an empty
    /// destination instead of whatever bytes b held.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.CComVariant* gqx(ATL.CComVariant* b, ATL.CComVariant* varSrc) {
        *(ushort*)((*(uint*)&b) + 0u) = 0;
        gqz(b, (tagVARIANT*)varSrc);
        return b;
    }
    /// <summary>
    /// Returns VariantCopy's result with b viewed as a plain variant; a negative value means
    /// failure.
    /// </summary>
    public static unsafe int gqy(ATL.CComVariant* b, tagVARIANT* pSrc) {
        return VariantCopy((tagVARIANT*)b, pSrc);
    }
    /// <summary>
    /// Does not pass failure up to the caller. A negative result h leaves b with type tag 10 and h
    /// stored at offset 8, so the caller finds the error inside the variant. Example: h = -5 gives
    /// tag 10 and value -5; h = 0 leaves b as VariantCopy set it.
    /// </summary>
    public static unsafe void gqz(ATL.CComVariant* b, tagVARIANT* pSrc) {
        int h = gqy(b, pSrc);
        if (h < 0) {
            *(ushort*)((*(uint*)&b) + 0u) = 10;
            *(int*)((*(uint*)&b) + 8u) = h;
        }
    }
    /// <summary>
    /// Move-constructs: b starts with handle 0, then grb attaches the handle that grc takes out of
    /// h. After the call h holds 0 and b owns the handle.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.CHandle* gra(ATL.CHandle* b, ATL.CHandle* h) {
        *(uint*)((*(uint*)&b) + 0u) = 0u;
        grb(b, grc(h));
        return b;
    }
    /// <summary>
    /// Detaches: returns the stored handle and leaves 0 in its place, so the handle keeps a single
    /// owner.
    /// </summary>
    public static unsafe void* grc(ATL.CHandle* b) {
        void* h = *(void**)((*(uint*)&b) + 0u);
        *(uint*)((*(uint*)&b) + 0u) = 0u;
        return h;
    }
    /// <summary>
    /// Zero-fills the critical section at 4 (24 bytes, through offset 27) and empties the array at
    /// 32. The first field is not written here. grm reads it: 0 makes grm return 0 without work,
    /// and 44 is the only other value it accepts.
    /// </summary>
    [SpecialName]
    public static unsafe ATL._ATL_WIN_MODULE70* grg(ATL._ATL_WIN_MODULE70* b) {
        gqo((ATL.CComCriticalSection*)((*(uint*)&b) + 4u));
        gtg((ATL.ld*)((*(uint*)&b) + 32u));
        return b;
    }
    /// <summary>
    /// Releases only the array at 32; the critical section and the first field are left as they
    /// are.
    /// </summary>
    public static unsafe void grh(ATL._ATL_WIN_MODULE70* b) {
        gth((ATL.ld*)((*(uint*)&b) + 32u));
    }
    /// <summary>
    /// Same transfer as gra for a registry key: b starts at 0 and takes the key that grk removes
    /// from key.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.CRegKey* grj(ATL.CRegKey* b, ATL.CRegKey* key) {
        *(uint*)((*(uint*)&b) + 0u) = 0u;
        grl(b, grk(key));
        return b;
    }
    public static unsafe HKEY__* grk(ATL.CRegKey* b) {
        HKEY__* h = *(HKEY__**)((*(uint*)&b) + 0u);
        *(uint*)((*(uint*)&b) + 0u) = 0u;
        return h;
    }
    /// <summary>
    /// Tears down a window module whose first field is 44. Every name in the array at 32 is
    /// unregistered for hInst, then the array is freed, the critical section deleted and the first
    /// field set to 0. A null module, or any other nonzero first field, returns -2147024809 without
    /// touching anything.
    /// </summary>
    public static unsafe int grm(ATL._ATL_WIN_MODULE70* pWinModule, HINSTANCE__* hInst) {
        int h;
        if (pWinModule == null) {
            h = -2147024809;
        } else if ((*(uint*)pWinModule) == 0) {
            h = 0;
        } else if ((*(uint*)pWinModule) != 44) {
            h = -2147024809;
        } else {
            int b = 0;
            // The loop body does not change the count that gti returns, so it stays fixed. With a
            // count of 2, names 0 and 1 are unregistered; with 0 the loop is skipped.
            // UnregisterClassA's result is ignored.
            while (b < gti((ATL.ld*)((*(uint*)&pWinModule) + 32u))) {
                UnregisterClassA(*gtk((ATL.ld*)((*(uint*)&pWinModule) + 32u), b), hInst);
                b = b + 1;
            }
            // The array is freed before the section is deleted, and the first field is cleared
            // last.
            gtj((ATL.ld*)((*(uint*)&pWinModule) + 32u));
            gqp((ATL.CComCriticalSection*)((*(uint*)&pWinModule) + 4u));
            *(uint*)((*(uint*)&pWinModule) + 0u) = 0u;
            h = 0;
        }
        return h;
    }
    [SpecialName]
    public static unsafe ATL.kg* gte(ATL.kg* b, IUnknown* lp) {
        gtl((ATL.lb*)b, lp);
        return b;
    }
    /// <summary>
    /// Sets an empty array state: pointer 0 at offset 0, count 0 at 4 (read by gti), and 0 at 8.
    /// </summary>
    [SpecialName]
    public static unsafe ATL.ld* gtg(ATL.ld* b) {
        *(uint*)((*(uint*)&b) + 0u) = 0u;
        *(int*)((*(uint*)&b) + 4u) = 0;
        *(uint*)((*(uint*)&b) + 8u) = 0u;
        return b;
    }
    public static unsafe void gth(ATL.ld* b) {
        gtj(b);
    }
    public static unsafe int gti(ATL.ld* b) {
        return *(int*)((*(uint*)&b) + 4u);
    }
    /// <summary>
    /// Frees the buffer only when the pointer is nonzero, then writes 0 there, so a second call
    /// skips free. The count and the field at 8 are reset either way.
    /// </summary>
    public static unsafe void gtj(ATL.ld* b) {
        if ((*(uint*)b) != 0) {
            free(*(void**)((*(uint*)&b) + 0u));
            *(uint*)((*(uint*)&b) + 0u) = 0u;
        }
        *(int*)((*(uint*)&b) + 4u) = 0;
        *(uint*)((*(uint*)&b) + 8u) = 0u;
    }
    /// <summary>
    /// Resets the video player fields from 168 to 188: zeros, 184 set to 1000 and the byte at 188
    /// set to 1. All of them lie below the data port at 196.
    /// </summary>
    public static unsafe void gvt(PD_CompVideoPlayer* b) {
        *(uint*)((*(uint*)&b) + 168u) = 0u;
        *(byte*)((*(uint*)&b) + 172u) = 0;
        *(byte*)((*(uint*)&b) + 173u) = 0;
        *(uint*)((*(uint*)&b) + 176u) = 0u;
        *(uint*)((*(uint*)&b) + 180u) = 0u;
        *(uint*)((*(uint*)&b) + 184u) = 1000u;
        *(byte*)((*(uint*)&b) + 188u) = 1;
    }
    /// <summary>
    /// Returns the address of the format block at offset 4, not a copy. It holds the 16 to 18 bytes
    /// that gzs read from the format chunk.
    /// </summary>
    public static unsafe tWAVEFORMATEX* gzk(Wave* b) {
        return (tWAVEFORMATEX*)((*(ulong*)&b) + 4u);
    }
    /// <summary>
    /// Returns the data chunk size stored by gzs; gzw resets it to 0.
    /// </summary>
    public static unsafe uint gzl(Wave* b) {
        return *(uint*)((*(ulong*)&b) + 68u);
    }
    /// <summary>
    /// Reads the byte at 72, which gzu and gzw clear to 0.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    public static unsafe bool gzm(Wave* b) {
        return (*(byte*)((*(ulong*)&b) + 72u)) != 0;
    }
    [return: MarshalAs(UnmanagedType.U1)]
    public static unsafe bool gzr(Wave* b, sbyte* sFileName) {
        bool h;
        if (sFileName == null) {
            h = false;
        } else {
            *(uint*)((*(ulong*)&b) + 24u) = (uint)mmioOpenA(sFileName, null, 65536u);
            if ((*(uint*)((*(ulong*)&b) + 24u)) == 0) {
                h = false;
            } else {
                h = gzs(b);
            }
        }
        return h;
    }
    /// <summary>
    /// Reads the header of the file that gzr opened: the RIFF chunk of form WAVE into the parent
    /// record at 48, its 'fmt ' chunk into the format block at 4, then finds the data chunk (gzu)
    /// and keeps its size at 68. A file that is not RIFF WAVE with a format chunk gives false.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    public static unsafe bool gzs(Wave* b) {
        // Every mmio call below uses this handle, read back from offset 24 where gzr stored it.
        int h = *(int*)((*(ulong*)&b) + 24u);
        // The first descent, with no parent and flags 0, fills the record at 48 with the outer
        // chunk. Its id at 48 and its form type at 56 must both match the expected values.
        if (mmioDescend(h, (_MMCKINFO*)((*(ulong*)&b) + 48u), null, 0u) != 0u || *(uint*)((*(ulong*)&b) + 48u) != 1179011410u || *(uint*)((*(ulong*)&b) + 56u) != 1163280727u) {
            return false;
        }
        // ck is a 20-byte chunk record on the stack: ck[0] holds the id to search for and ck[1]
        // receives the size found.
        uint* ck = stackalloc uint[5];
        ck[0] = 544501094u;
        // The search stays inside the chunk described at 48, and a format chunk under 16 bytes is
        // rejected before any read.
        if (mmioDescend(h, (_MMCKINFO*)ck, (_MMCKINFO*)((*(ulong*)&b) + 48u), 16u) != 0u || ck[1] < 16u) {
            return false;
        }
        // A PCM format chunk has 16 bytes; the extra size after them is then 0.
        *(ushort*)((*(ulong*)&b) + 20u) = 0;
        // Reads at most 18 bytes into the block at 4 and fails if fewer than 16 arrive. Example: a
        // 16-byte chunk reads 16 and keeps the 0 just written at 20; a 40-byte chunk reads only
        // 18. After gzu succeeds, offset 32 is the size slot of its record at 28, and that value
        // is copied to 68.
        if (mmioRead(h, (sbyte*)((*(ulong*)&b) + 4u), ck[1] < 18u ? (int)ck[1] : 18) < 16 || !gzu(b)) {
            return false;
        }
        *(uint*)((*(ulong*)&b) + 68u) = *(uint*)((*(ulong*)&b) + 32u);
        return true;
    }
    [return: MarshalAs(UnmanagedType.U1)]
    public static unsafe bool gzu(Wave* b) {
        *(byte*)((*(ulong*)&b) + 72u) = 0;
        bool h;
        if ((*(uint*)((*(ulong*)&b) + 24u)) == 0) {
            h = false;
        } else if (mmioSeek(*(int*)((*(ulong*)&b) + 24u), *(int*)((*(ulong*)&b) + 60u) + 4, 0) == -1) {
            h = false;
        } else {
            *(uint*)((*(ulong*)&b) + 28u) = 1635017060u;
            if (mmioDescend(*(int*)((*(ulong*)&b) + 24u), (_MMCKINFO*)((*(ulong*)&b) + 28u), (_MMCKINFO*)((*(ulong*)&b) + 48u), 16u) != 0u) {
                h = false;
            } else {
                h = true;
            }
        }
        return h;
    }
    [return: MarshalAs(UnmanagedType.U1)]
    public static unsafe bool gzw(Wave* b) {
        mmioClose(*(int*)((*(ulong*)&b) + 24u), 0u);
        *(uint*)((*(ulong*)&b) + 24u) = 0u;
        *(uint*)((*(ulong*)&b) + 68u) = 0u;
        *(byte*)((*(ulong*)&b) + 72u) = 0;
        return true;
    }
    /// <summary>
    /// Same no-op assignment as the other folders' PD_PyramidClass copy: h is ignored.
    /// </summary>
    public static unsafe PD_PyramidClass* fmi(PD_PyramidClass* b, PD_PyramidClass* h) {
        return b;
    }
    /// <summary>
    /// Each declaration from here on is bound to native code. PreserveSig keeps the raw return, so
    /// results such as VariantCopy's or mmioDescend's come back as values for the callers above to
    /// test.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void delete(void* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gis(gl* p0);
    [SpecialName]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe gm* hez(gm* p0, uint p1, int p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void hfa(PD_DataPort* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void hfb(PD_ProcessPort* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void hfc(PD_PubObjPort* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void hfd(PD_Component* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void hfe(PD_DataComponent* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void hff(PD_ProcessComponent* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void hfg(PD_PubObjComponent* p0);
    [SpecialName]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe gs* hfh(gs* p0, uint p1, int p2);
    [SpecialName]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe gy* hfi(gy* p0, uint p1, int p2);
    [SpecialName]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe hf* hgh(hf* p0, uint p1, int p2);
    [SpecialName]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe ja* hig(ja* p0, uint p1, int p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gjj(gn* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gjc(go* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gjb(gr* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gjs(gt* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gjl(gu* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gjk(gx* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gkw(hg* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gkp(hh* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gko(hk* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gnn(jb* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gng(jc* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gnf(jf* p0);
    [SpecialName]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe gq* geq(gq* p0, gq* p1);
    [SpecialName]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe gw* gfd(gw* p0, gw* p1);
    [SpecialName]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe hj* gka(hj* p0, hj* p1);
    [SpecialName]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe je* gmm(je* p0, je* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gls(PD_CompAudioPlayer* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gon(PD_CompCDPlayer* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void grz(PD_CompDVDPlayer* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gue(PD_CompImageViewer* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gvn(PD_CompVideoPlayer* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gxt(PD_CompWavePlayer* p0);
    [SpecialName]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_VectorArr* hhe(PD_VectorArr* p0, uint p1);
    [SpecialName]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_Matrix* hhf(PD_Matrix* p0, uint p1, uint p2);
    [SpecialName]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe PD_StringW* hac(PD_StringW* p0, int p1);
    [SpecialName]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe ATL.la* gtc(ATL.la* p0, IUnknown* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void gtf(ATL.lb* p0);
    [SpecialName]
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe ATL.lb* gtl(ATL.lb* p0, IUnknown* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe char* gqv(ATL.CComBSTR* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern void gqn(int p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void grb(ATL.CHandle* p0, void* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void grl(ATL.CRegKey* p0, HKEY__* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe sbyte** gtk(ATL.ld* p0, int p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void AtlTraceVA(uint p0, sbyte* p1, int p2, uint p3, uint p4, sbyte* p5, sbyte* p6);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void* memset(void* p0, int p1, uint p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void free(void* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe int InterlockedExchange(int* p0, int p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void RaiseException(uint p0, uint p1, uint p2, uint* p3);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe void DeleteCriticalSection(_RTL_CRITICAL_SECTION* p0);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe int VariantCopy(tagVARIANT* p0, tagVARIANT* p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe int UnregisterClassA(sbyte* p0, HINSTANCE__* p1);
    /// <summary>
    /// The mmio handle is kept in an int here, as the Wave object stores it in a 4-byte field.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe int mmioOpenA(sbyte* p0, _MMIOINFO* p1, uint p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern int mmioSeek(int p0, int p1, int p2);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe uint mmioDescend(int p0, _MMCKINFO* p1, _MMCKINFO* p2, uint p3);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern uint mmioClose(int p0, uint p1);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    public static extern unsafe int mmioRead(int p0, sbyte* p1, int p2);
}
