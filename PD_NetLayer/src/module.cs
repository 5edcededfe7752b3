/*
 * Declares native entry points and two managed string helpers that work on null-terminated UTF-16
 * buffers. The msvcrt imports give C allocation and wide-string calls. The pd.NetLayer imports
 * back NetLayer's key-state and GDI wrappers, which check handles for null before calling them.
 * PD_wcschr and PD_wcspbrk walk raw char pointers and read until a zero char, so callers must pass
 * terminated buffers.
 */
using System.Runtime.InteropServices;
using System.Security;

/// <summary>
/// Opaque 24-byte block with sequential, 8-byte-packed layout; no managed code here reads its
/// bytes.
/// </summary>
[StructLayout(LayoutKind.Sequential, Pack = 8, CharSet = CharSet.Unicode)]
public struct PD_WinAppTravCallback
{
    private unsafe fixed byte _data[24];
}

internal unsafe class Module
{
    [DllImport("msvcrt", CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
    [SuppressUnmanagedCodeSecurity]
    public static extern char* _wcsdup(char* p0);

    [DllImport("msvcrt", CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void* malloc(uint p0);

    [DllImport("msvcrt", CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void free(void* p0);

    [DllImport("msvcrt", CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void* realloc(void* p0, uint p1);

    [DllImport("msvcrt", CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
    [SuppressUnmanagedCodeSecurity]
    public static extern uint wcslen(char* p0);

    /// <summary>
    /// Native bools cross as a single byte here (U1 on returns, I1 on the XOR flag), not as the
    /// four-byte Win32 BOOL the default marshaller assumes.
    /// </summary>
    [DllImport("mingw/pd.NetLayer", CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
    [SuppressUnmanagedCodeSecurity]
    [return: MarshalAs(UnmanagedType.U1)]
    public static extern bool PD_winVirtKeyIsDown(int key);

    [DllImport("mingw/pd.NetLayer", CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
    [SuppressUnmanagedCodeSecurity]
    [return: MarshalAs(UnmanagedType.U1)]
    public static extern bool PD_winVirtKeyIsToggled(int key);

    [DllImport("mingw/pd.NetLayer", CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void PD_mfcDrawRectGDI(void* hDCPtr, int x1, int y1, int x2, int y2, int r, int g, int b, int lineWidth);

    [DllImport("mingw/pd.NetLayer", CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void PD_mfcSetXOR(void* hDCPtr, [MarshalAs(UnmanagedType.I1)] bool xor);

    [DllImport("mingw/pd.NetLayer", CallingConvention = CallingConvention.Cdecl, PreserveSig = true)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void* PD_mfcGetHdcFromHwnd(void* hwndPtr);

    [DllImport("USER32", CallingConvention = CallingConvention.StdCall)]
    [SuppressUnmanagedCodeSecurity]
    public static extern int n(void* a, uint b, void* c);

    public static PD_WinAppTravCallback* assignTravCallback(PD_WinAppTravCallback* target, PD_WinAppTravCallback* source)
    {
        return target;
    }

    /// <summary>
    /// Returns a pointer to the first ch before the terminator, or null; for "abc" and 'b' it
    /// points at index 1. Searching for the zero char itself gives null, as does an empty string.
    /// </summary>
    public static char* PD_wcschr(char* str, [MarshalAs(UnmanagedType.U2)] char ch)
    {
        if (str == null)
        {
            return null;
        }
        
        char c = *str;
        if (c != 0)
        {
            while (c != ch)
            {
                str++;
                c = *str;
                if (c == 0)
                {
                    return null;
                }
            }
        }
        
        if (*str != 0)
        {
            return str;
        }
        
        return null;
    }

    /// <summary>
    /// Returns the first position in str whose char occurs anywhere in chList, scanning all of
    /// chList for each char of str; for "a,b" and ",;" it points at index 1. An empty chList or no
    /// match gives null.
    /// </summary>
    public static char* PD_wcspbrk(char* str, char* chList)
    {
        if (str == null || chList == null)
        {
            return null;
        }
        
        char c = *str;
        while (c != 0)
        {
            for (char* ptr = chList; *ptr != 0; ptr++)
            {
                if (*ptr == c)
                {
                    return str;
                }
            }
            
            str++;
            c = *str;
        }
        
        return null;
    }
}
