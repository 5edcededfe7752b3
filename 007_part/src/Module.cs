/*
 * Gives native callers static entry points that drive a Windows Forms UI: cursor changes, a status
 * bar line and a modal message box. Setters store raw handles to UI objects in static fields. The
 * status bar writer later turns its stored handle back into the StatusBar, so VP_setStatusBarIp
 * must be called before it has any effect.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Runtime.InteropServices;

unsafe internal partial class Module {

    // Handles of the main form, the console TextBox and the StatusBar, set through the calls below.
    static void * mainFormPtr;
    static void * textBoxPtr;
    static void * statusBarPtr;

    // ----- Public functions for Visual Programmer UI

    public static void VP_setWaitCursor() {
        Cursor.Current = Cursors.WaitCursor;
    }

    public static void VP_setDefaultCursor() {
        Cursor.Current = Cursors.Default;
    }

    public static void VP_setMainFormIp(void * intPtr) {
        if(intPtr != null) {
            // A null argument is ignored, so the previously stored handle stays in place.
            mainFormPtr = intPtr;
        }
    }

    public static void VP_setTextBoxIp(void * intPtr) {
        if(intPtr != null) {
            textBoxPtr = intPtr;
        }
    }

    public static void VP_setStatusBarIp(void * intPtr) {
        if(intPtr != null) {
            statusBarPtr = intPtr;
        }
    }

    public static void VP_statusBarWrite(sbyte * str, [MarshalAs(UnmanagedType.U1)] bool colorRed) {
        if(str != null && statusBarPtr != null) {
            IntPtr statusBarIntPtr = new IntPtr(statusBarPtr);
            // The stored pointer must be a GCHandle value for the StatusBar, which is turned back
            // into the object here.
            GCHandle statusBarHandle = (GCHandle) statusBarIntPtr;
            StatusBar statusBar = (StatusBar) statusBarHandle.Target;
            if(statusBar != null) {
                if(colorRed) {
                    statusBar.ForeColor = Color.Red;
                } else {
                    statusBar.ForeColor = Color.Black;
                }
                // str is read as a null-terminated byte string.
                statusBar.Text = new string(str);
            }
        }
    }

    public static int VP_MessageBox(sbyte * mesg, sbyte * title, [MarshalAs(UnmanagedType.U1)] bool cancelButton) {
        if(mesg != null && title != null) {
            string message = new string(mesg);
            string caption = new string(title);
            MessageBoxButtons buttons;
            if(!cancelButton) {
                buttons = MessageBoxButtons.OK;
            } else {
                buttons = MessageBoxButtons.OKCancel;
            }
            // Returns 1 only when the user presses OK. Cancel gives 0, as do the null arguments
            // below.
            return MessageBox.Show(message, caption, buttons) == DialogResult.OK ? 1 : 0;
        }
        return 0;
    }
}
