using System;
using System.Runtime.InteropServices;

namespace PD_NetLayer
{
    public class NetLayer
    {
        public NetLayer()
        {
        }

        /// <summary>
        /// U1 keeps the managed bool one byte wide for callers that marshal this method.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public static bool virtualKeyIsDown(int key)
        {
            return Module.PD_winVirtKeyIsDown(key);
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public static bool virtualKeyIsToggled(int key)
        {
            return Module.PD_winVirtKeyIsToggled(key);
        }

        /// <summary>
        /// A null device context is ignored rather than passed to the native helper.
        /// </summary>
        public static unsafe void drawRectGDI(void* hDCPtr, int x1, int y1, int x2, int y2, int r, int g, int b, int lineWidth)
        {
            if (hDCPtr != null)
            {
                Module.PD_mfcDrawRectGDI(hDCPtr, x1, y1, x2, y2, r, g, b, lineWidth);
            }
        }

        public static unsafe void gdiSetXOR(void* hDCPtr, [MarshalAs(UnmanagedType.U1)] bool xor)
        {
            if (hDCPtr != null)
            {
                Module.PD_mfcSetXOR(hDCPtr, xor);
            }
        }

        /// <summary>
        /// A null window handle gives back null without calling the native helper. Callers must
        /// treat null as "no drawing surface".
        /// </summary>
        public static unsafe void* getHdcFromHwnd(void* hwndPtr)
        {
            if (hwndPtr == null)
            {
                return null;
            }
            return Module.PD_mfcGetHdcFromHwnd(hwndPtr);
        }

        /// <summary>
        /// Suppresses finalization of this instance. The class holds no native state of its own.
        /// </summary>
        public void __dtor()
        {
            GC.SuppressFinalize(this);
        }
    }
}
