/*
 * Turns a pointer that wraps a GCHandle back into a Windows Forms control, then sets that
 * control's text and foreground color from null-terminated byte strings passed in from native
 * code.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;
using System.Drawing;

class Module {
    
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int NativeEntry(void* p0, uint p1, void* p2);
    
    public static unsafe Control IntPtrToControl(void* controlIntPtr) {
        if (controlIntPtr == null) return null;
        // The pointer must come from a GCHandle that is still allocated, and a target that is not
        // a Control yields null.
        return ((GCHandle)new IntPtr(controlIntPtr)).Target as Control;
    }
    
    public static unsafe void setWidgetForeColor(void* intPtr, sbyte* text, sbyte* colorName) {
        // Only the handle and color-name pointers are checked here, not text.
        if (intPtr == null || colorName == null) return;
        Control ctrl = IntPtrToControl(intPtr);
        if (ctrl == null) return;
        ctrl.Text = new string(text);
        // A known color name such as "Red" gives that named color.
        ctrl.ForeColor = Color.FromName(new string(colorName));
    }
}
