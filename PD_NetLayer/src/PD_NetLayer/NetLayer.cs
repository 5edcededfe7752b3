using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Text;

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
        /// Splits str into its lines (CR LF, LF or CR); empty lines are left out. Returns the number
        /// of lines, which is the length of lines; a null or empty str gives 0.
        /// </summary>
        public static int splitString(string str, out string[] lines)
        {
            List<string> list = new List<string>();
            if (str != null)
            {
                foreach (string line in str.Split(new[] { "\r\n", "\n", "\r" }, StringSplitOptions.RemoveEmptyEntries))
                {
                    list.Add(line);
                }
            }
            lines = list.ToArray();
            return lines.Length;
        }

        /// <summary>
        /// Splits str at every character of delims, leaving out the empty parts between adjacent
        /// delimiters, so "10, 20" split at ", " gives 2 parts.
        /// </summary>
        public static int splitString(string str, string delims, out string[] parts)
        {
            return splitString(str, delims, out parts, null, null, false, true);
        }

        /// <summary>
        /// Splits str at every character of delims and returns the number of parts. Text from
        /// openQuote to closeQuote is taken as it stands, delimiters included; the quote marks stay
        /// in the part only when keepQuotes is true. With skipEmpty the empty parts that adjacent
        /// delimiters leave are dropped (a quoted "" still counts); without it each delimiter ends
        /// a part, so "0 1 " split at " " gives "0", "1", "". A null or empty str gives 0; null
        /// quotes turn quoting off.
        /// </summary>
        public static int splitString(string str, string delims, out string[] parts, string openQuote, string closeQuote, [MarshalAs(UnmanagedType.U1)] bool keepQuotes, [MarshalAs(UnmanagedType.U1)] bool skipEmpty)
        {
            List<string> list = new List<string>();
            if (!string.IsNullOrEmpty(str))
            {
                StringBuilder part = new StringBuilder();
                bool quoted = false;
                string close = string.IsNullOrEmpty(closeQuote) ? openQuote : closeQuote;
                int i = 0;
                while (i < str.Length)
                {
                    if (!string.IsNullOrEmpty(openQuote) && string.CompareOrdinal(str, i, openQuote, 0, openQuote.Length) == 0)
                    {
                        int end = str.IndexOf(close, i + openQuote.Length, StringComparison.Ordinal);
                        int next = end < 0 ? str.Length : end + close.Length;
                        part.Append(keepQuotes ? str.Substring(i, next - i) : str.Substring(i + openQuote.Length, (end < 0 ? str.Length : end) - i - openQuote.Length));
                        quoted = true;
                        i = next;
                    }
                    else if (delims != null && delims.IndexOf(str[i]) >= 0)
                    {
                        if (!skipEmpty || quoted || part.Length > 0)
                        {
                            list.Add(part.ToString());
                        }
                        part.Length = 0;
                        quoted = false;
                        i++;
                    }
                    else
                    {
                        part.Append(str[i]);
                        i++;
                    }
                }
                if (!skipEmpty || quoted || part.Length > 0)
                {
                    list.Add(part.ToString());
                }
            }
            parts = list.ToArray();
            return parts.Length;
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
