/*
 * Keeps native handles to Windows Forms objects and gives native callers flat entry points for
 * cursor, status bar and file-system work. It also provides small state helpers for a set of
 * native structures. The handle setters store pointers in static fields that later calls read, so
 * VP_setStatusBarIP must run before VP_statusBarWrite, which turns er back into a StatusBar
 * through a GCHandle. Strings arrive as null-terminated UTF-16 char pointers, and results go back
 * as bytes: 1 for true and 0 for false. The Reset, ResetEmpty, ClearType, SetEntry and
 * ConstructEntry overloads repeat the same field updates for each structure type.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;

/// <summary>
/// Pairs a Windows Forms ContextMenu with an unmanaged bb pointer.
/// </summary>
public class VP_contextMenu {
	private ContextMenu m_contextMenu;
	private unsafe bb* m_optionsList;
}

internal partial class Module {
	// Handles of the main form, the console TextBox and the StatusBar, kept for the UI calls below.
	internal static unsafe void* dk;
	internal static unsafe void* em;
	internal static unsafe void* er;

	/// <summary>
	/// VP_setWaitCursor and VP_setDefaultCursor only set Cursor.Current, one undoing the other.
	/// Neither clears the user error.
	/// </summary>
	public static void VP_setWaitCursor() {
		Cursor.Current = Cursors.WaitCursor;
	}

	public static void VP_setDefaultCursor() {
		Cursor.Current = Cursors.Default;
	}

	/// <summary>
	/// A null pointer is ignored, so the handle stored by an earlier call stays in place. For
	/// example, calling with a valid handle and then with null leaves dk at the first handle. The
	/// TextBox and StatusBar setters below follow the same rule.
	/// </summary>
	public static unsafe void VP_setMainFormIP(void* intPtr) {
		PD_setUserError(0);
		if (intPtr != null) {
			dk = intPtr;
		}
	}

	public static unsafe void VP_setTextBoxIP(void* intPtr) {
		PD_setUserError(0);
		if (intPtr != null) {
			em = intPtr;
		}
	}

	public static unsafe void VP_setStatusBarIP(void* intPtr) {
		PD_setUserError(0);
		if (intPtr != null) {
			er = intPtr;
		}
	}

	/// <summary>
	/// er must hold a value made by GCHandle.ToIntPtr for a StatusBar, and the cast throws if the
	/// target is any other type. Each link is checked before writing: a null target, missing panels
	/// or an index at or beyond Count leaves the bar unchanged. Because the comparison is unsigned,
	/// index 3 with 3 panels is skipped, and (int)index is always a valid position once the check
	/// passes.
	/// </summary>
	public static unsafe void VP_statusBarWrite(uint index, char* str) {
		PD_setUserError(0);
		StatusBar.StatusBarPanelCollection statusBarPanelCollection;
		StatusBarPanel statusBarPanel;
		StatusBar statusBar;
		if (er != null) {
			GCHandle gCHandle = GCHandle.FromIntPtr(new IntPtr(er));
			if ((statusBar = (StatusBar)gCHandle.Target) != null && (statusBarPanelCollection = statusBar.Panels) != null && index < (uint)statusBarPanelCollection.Count && (statusBarPanel = statusBarPanelCollection[(int)index]) != null) {
				// str is read up to its first zero character to build the panel text.
				statusBarPanel.Text = new string(str);
			}
		}
	}

	/// <summary>
	/// Directory.CreateDirectory creates any missing parent folders and does nothing if the folder
	/// already exists. A null path does nothing, and IO exceptions are not caught here.
	/// </summary>
	public static unsafe void VP_createDir(char* path) {
		PD_setUserError(0);
		if (path != null) {
			System.IO.Directory.CreateDirectory(new string(path));
		}
	}

	public static unsafe byte VP_dirExist(char* path) {
		PD_setUserError(0);
		if (path == null) {
			return 0;
		}
		return System.IO.Directory.Exists(new string(path)) ? ((byte)1) : ((byte)0);
	}

	/// <summary>
	/// File.Exists returns false for directories, so this returns 1 only for an existing file. Use
	/// VP_dirExist to check for folders.
	/// </summary>
	public static unsafe byte VP_pathExist(char* path) {
		PD_setUserError(0);
		if (path == null) {
			return 0;
		}
		return System.IO.File.Exists(new string(path)) ? ((byte)1) : ((byte)0);
	}

	/// <summary>
	/// The argument order is destination first and source second, the reverse of File.Copy. An
	/// existing destination file is overwritten, and a null on either side means nothing is copied.
	/// </summary>
	public static unsafe void VP_copyFile(char* destPath, char* srcPath) {
		PD_setUserError(0);
		if (!(destPath == null) && !(srcPath == null)) {
			System.IO.File.Copy(new string(srcPath), new string(destPath), true);
		}
	}

	public static unsafe uint GetScreenCount(bc* i) {
		return (uint)i->screens_cnt;
	}

	/// <summary>
	/// Returns the stored isLoaded byte unchanged. The overloads for ag, am, at, az and bb below do
	/// the same.
	/// </summary>
	public static unsafe byte IsLoaded(aa* i) {
		PD_setUserError(0);
		return i->isLoaded;
	}

	/// <summary>
	/// Returns 1 when isDefault is 0. Otherwise it returns 1 if m_vector is empty and 0 if it holds
	/// any elements. For example, isDefault 1 with count 2 gives 0, while isDefault 0 with count 2
	/// gives 1. The later overloads apply the same rule.
	/// </summary>
	public static unsafe byte IsNonDefaultOrEmpty(aa* i) {
		PD_setUserError(0);
		if (i->isDefault == 0) {
			return 1;
		}
		return (i->m_vector.count == 0) ? ((byte)1) : ((byte)0);
	}

	public static unsafe byte IsLoaded(ag* i) {
		PD_setUserError(0);
		return i->isLoaded;
	}

	public static unsafe byte IsNonDefaultOrEmpty(ag* i) {
		PD_setUserError(0);
		if (i->isDefault == 0) {
			return 1;
		}
		return (i->m_vector.count == 0) ? ((byte)1) : ((byte)0);
	}

	public static unsafe byte IsLoaded(am* i) {
		PD_setUserError(0);
		return i->isLoaded;
	}

	public static unsafe byte IsNonDefaultOrEmpty(am* i) {
		PD_setUserError(0);
		if (i->isDefault == 0) {
			return 1;
		}
		return (i->m_vector.count == 0) ? ((byte)1) : ((byte)0);
	}

	public static unsafe byte IsLoaded(at* i) {
		PD_setUserError(0);
		return i->isLoaded;
	}

	public static unsafe byte IsNonDefaultOrEmpty(at* i) {
		PD_setUserError(0);
		if (i->isDefault == 0) {
			return 1;
		}
		return (i->m_vector.count == 0) ? ((byte)1) : ((byte)0);
	}

	public static unsafe byte IsLoaded(az* i) {
		PD_setUserError(0);
		return i->isLoaded;
	}

	public static unsafe byte IsNonDefaultOrEmpty(az* i) {
		PD_setUserError(0);
		if (i->isDefault == 0) {
			return 1;
		}
		return (i->m_vector.count == 0) ? ((byte)1) : ((byte)0);
	}

	public static unsafe byte IsLoaded(bb* i) {
		PD_setUserError(0);
		return i->isLoaded;
	}

	public static unsafe byte IsNonDefaultOrEmpty(bb* i) {
		PD_setUserError(0);
		if (i->isDefault == 0) {
			return 1;
		}
		return (i->m_vector.count == 0) ? ((byte)1) : ((byte)0);
	}

	/// <summary>
	/// Zeroes isSet, type, isEmpty and U.page, and always returns 1. The later Reset overloads zero
	/// U._index instead of U.page but otherwise match.
	/// </summary>
	public static unsafe int Reset(w* i) {
		PD_setUserError(0);
		i->isSet = 0;
		i->U.page = 0;
		i->type = 0;
		i->isEmpty = 0;
		return 1;
	}

	/// <summary>
	/// If type is already 0, this leaves it untouched and returns 0. Otherwise it sets type to 0
	/// and returns 1, so the result tells the caller whether anything changed. For example, type 4
	/// gives 1, and an immediate second call gives 0.
	/// </summary>
	public static unsafe int ClearType(w* i) {
		PD_setUserError(0);
		if (i->type == 0) {
			return 0;
		}
		i->type = 0;
		return 1;
	}

	/// <summary>
	/// Stores i as the int type and keeps the pointer p itself rather than a copy of the PD_Var, so
	/// p must stay valid while j refers to it. It does not clear the user error.
	/// </summary>
	public static unsafe void SetEntry(v* j, uint i, PD_Var* p) {
		j->type = (int)i;
		j->elem = p;
	}

	public static unsafe int Reset(ae* i) {
		PD_setUserError(0);
		i->isSet = 0;
		i->U._index = 0;
		i->type = 0;
		i->isEmpty = 0;
		return 1;
	}

	public static unsafe int ClearType(ae* i) {
		PD_setUserError(0);
		if (i->type == 0) {
			return 0;
		}
		i->type = 0;
		return 1;
	}

	/// <summary>
	/// Like the PD_Var overload, this keeps the PD_StringW pointer without copying the string it
	/// points to.
	/// </summary>
	public static unsafe void SetEntry(ad* j, uint i, PD_StringW* p) {
		j->type = (int)i;
		j->_string = p;
	}

	public static unsafe int Reset(ak* i) {
		PD_setUserError(0);
		i->isSet = 0;
		i->U._index = 0;
		i->type = 0;
		i->isEmpty = 0;
		return 1;
	}

	public static unsafe int ClearType(ak* i) {
		PD_setUserError(0);
		if (i->type == 0) {
			return 0;
		}
		i->type = 0;
		return 1;
	}

	public static unsafe void SetEntry(aj* j, uint i, PD_WinUIProperty* p) {
		j->type = (int)i;
		j->prop = p;
	}

	public static unsafe int Reset(aq* i) {
		PD_setUserError(0);
		i->isSet = 0;
		i->U._index = 0;
		i->type = 0;
		i->isEmpty = 0;
		return 1;
	}

	public static unsafe int ClearType(aq* i) {
		PD_setUserError(0);
		if (i->type == 0) {
			return 0;
		}
		i->type = 0;
		return 1;
	}

	public static unsafe void SetEntry(ap* j, uint i, PD_WFormCmdWidgetDesc* p) {
		j->type = (int)i;
		j->desc = p;
	}

	public static unsafe int Reset(ax* i) {
		PD_setUserError(0);
		i->isSet = 0;
		i->U._index = 0;
		i->type = 0;
		i->isEmpty = 0;
		return 1;
	}

	public static unsafe int ClearType(ax* i) {
		PD_setUserError(0);
		if (i->type == 0) {
			return 0;
		}
		i->type = 0;
		return 1;
	}

	public static unsafe void SetEntry(aw* j, uint i, PD_WidgetDesc* p) {
		j->type = (int)i;
		j->desc = p;
	}

	public static unsafe int Reset(bf* i) {
		PD_setUserError(0);
		i->isSet = 0;
		i->U._index = 0;
		i->type = 0;
		i->isEmpty = 0;
		return 1;
	}

	public static unsafe int ClearType(bf* i) {
		PD_setUserError(0);
		if (i->type == 0) {
			return 0;
		}
		i->type = 0;
		return 1;
	}

	public static unsafe void SetEntry(be* j, uint i, VP_CTX_MENU_ENTRY_DESC* p) {
		j->type = (int)i;
		j->ctx_menu_entry_desc = p;
	}

	/// <summary>
	/// Works like Reset, except that isEmpty ends as 1 instead of 0. It also always returns 1.
	/// </summary>
	public static unsafe int ResetEmpty(w* i) {
		PD_setUserError(0);
		i->isSet = 0;
		i->U.page = 0;
		i->type = 0;
		i->isEmpty = 1;
		return 1;
	}

	/// <summary>
	/// Zeroes type, the pointer field and index, then returns i, so fresh memory starts with no
	/// entry. SetEntry later fills in type and the pointer but never touches index.
	/// </summary>
	[SpecialName]
	public static unsafe v* ConstructEntry(v* i) {
		i->type = 0;
		i->elem = null;
		i->index = 0;
		return i;
	}

	public static unsafe int ResetEmpty(ae* i) {
		PD_setUserError(0);
		i->isSet = 0;
		i->U._index = 0;
		i->type = 0;
		i->isEmpty = 1;
		return 1;
	}

	[SpecialName]
	public static unsafe ad* ConstructEntry(ad* i) {
		i->type = 0;
		i->_string = null;
		i->index = 0;
		return i;
	}

	public static unsafe int ResetEmpty(ak* i) {
		PD_setUserError(0);
		i->isSet = 0;
		i->U._index = 0;
		i->type = 0;
		i->isEmpty = 1;
		return 1;
	}

	[SpecialName]
	public static unsafe aj* ConstructEntry(aj* i) {
		i->type = 0;
		i->prop = null;
		i->index = 0;
		return i;
	}

	public static unsafe int ResetEmpty(aq* i) {
		PD_setUserError(0);
		i->isSet = 0;
		i->U._index = 0;
		i->type = 0;
		i->isEmpty = 1;
		return 1;
	}

	[SpecialName]
	public static unsafe ap* ConstructEntry(ap* i) {
		i->type = 0;
		i->desc = null;
		i->index = 0;
		return i;
	}

	public static unsafe int ResetEmpty(ax* i) {
		PD_setUserError(0);
		i->isSet = 0;
		i->U._index = 0;
		i->type = 0;
		i->isEmpty = 1;
		return 1;
	}

	[SpecialName]
	public static unsafe aw* ConstructEntry(aw* i) {
		i->type = 0;
		i->desc = null;
		i->index = 0;
		return i;
	}

	public static unsafe int ResetEmpty(bf* i) {
		PD_setUserError(0);
		i->isSet = 0;
		i->U._index = 0;
		i->type = 0;
		i->isEmpty = 1;
		return 1;
	}

	/// <summary>
	/// The last overload follows the same pattern: ctx_menu_entry_desc stays null until SetEntry
	/// stores a VP_CTX_MENU_ENTRY_DESC pointer.
	/// </summary>
	[SpecialName]
	public static unsafe be* ConstructEntry(be* i) {
		i->type = 0;
		i->ctx_menu_entry_desc = null;
		i->index = 0;
		return i;
	}
}
