using System;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.InteropServices;


/// <summary>
/// Form that a native toolkit drives through raw pointers; most entry points first clear the user
/// error with PD_setUserError(0) so a stale error from an earlier call is not reported.
/// </summary>
class pd_wformx : obvafen.PD_WinForm
{

	//------------------------

	unsafe PD_WinFormCmdHandler* m_winFormCmdHandlerObj;
	/// <summary>
	/// These pointers are stored as given and never freed here; the native side owns them and must
	/// keep them valid while this form can call them.
	/// </summary>
	unsafe PD_WinEvtHandler* m_winEvtHandlerObj;
	unsafe PD_WinEvtCallback* m_winEvtCallbackObj;
	unsafe PD_WinClosingHandler* m_winClosingCallBackObj;
	unsafe PD_WinClosedHandler* m_winClosedCallBackObj;
	unsafe PD_WinWidgetNameChangedHandler* m_winWidgetNameChangedCallBackObj;

	/// <summary>
	/// Kept separately from the base class name so getFormName can hand it back as a native wide
	/// string.
	/// </summary>
	string m_name;

	//----------------
	// form manager:

	pd_wformx m_ownerForm;
	/// <summary>
	/// Counts the used entries of m_ownedForms; the array is always sized exactly to this count.
	/// </summary>
	uint m_numOwnedForms;
	pd_wformx[] m_ownedForms;

	/// <summary>
	/// Stored as a byte rather than bool, zero meaning not handling.
	/// </summary>
	byte m_handlingOnClosed;

	//-------------
	//-------------

public unsafe int
getFormName(PD_StringW* name)
{
	Module.PD_setUserError(0);

	// Returns whatever the string conversion returns, so the caller gets that status unchanged.
	return Module.PD_netStringToPyramidStrW(m_name, name);
}//-----------------------------------------------


public unsafe void
setFormName(Char* name)
{
	// The pointer must reference a zero-terminated wide string; the characters are copied, so the
	// caller may free its buffer afterwards.
	m_name = new String(name);

	/* call base class handler: */
	base.setFormName(new String(name));

}//-----------------------------------------------------


/// <summary>
/// Hands the native side an opaque GCHandle to this form so it can be found again later.
/// </summary>
public unsafe void*
getWinFormIntPtr()
{
	Module.PD_setUserError(0);

	GCHandle h;
	// GCHandle.Alloc(this) gives a normal handle, which keeps the form from being collected but
	// does not pin it. Nothing here frees it, so every call adds one more live handle, and each
	// handle keeps the form alive until it is freed.
	h = GCHandle.Alloc(this);

	// The IntPtr is the handle value, not the form's address; convert it back with
	// GCHandle.FromIntPtr.
	IntPtr formPtr = (IntPtr)h;

	return (void*)formPtr;
}//----------------------------------------------------------


public unsafe int
setWinFormCmdHandler(PD_WinFormCmdHandler* obj)
{
	Module.PD_setUserError(0);

	m_winFormCmdHandlerObj = obj;

	return 1;
}//----------------------------------------------------------

public unsafe int
setWinEvtHandler(PD_WinEvtHandler* obj)
{
	Module.PD_setUserError(0);

	m_winEvtHandlerObj = obj;
	return 1;
}//----------------------------------------------------------

public unsafe int
setWinEvtCallback(PD_WinEvtCallback* obj)
{
	Module.PD_setUserError(0);

	m_winEvtCallbackObj = obj;
	return 1;
}//----------------------------------------------------------

public unsafe int
setWinClosingHandler(PD_WinClosingHandler* obj)
{
	Module.PD_setUserError(0);

	m_winClosingCallBackObj = obj;
	return 1;
}//----------------------------------------------------------

public unsafe int
setWinClosedHandler(PD_WinClosedHandler* obj)
{
	Module.PD_setUserError(0);

	m_winClosedCallBackObj = obj;
	return 1;
}//----------------------------------------------------------

public unsafe int
setWinWidgetNameChangedHandler(PD_WinWidgetNameChangedHandler* obj)
{
	Module.PD_setUserError(0);

	m_winWidgetNameChangedCallBackObj = obj;
	return 1;
}

//----------------------------------------------------------



/// <summary>
/// An event that no consuming callback took goes on to the handler that the engine set.
/// </summary>
protected unsafe override void
	winEventHandler(String eventID, String formName, String objName, String selection, int mouseX, int mouseY, int mouseWheel, int keyID, bool shift, bool ctrl, bool alt, String auxData1, String auxData2)
{
	if (m_winEvtHandlerObj == null)
	{
		return;
	}
	// A native handler object starts with its table of functions, whose first one takes the event.
	fixed (char* e = eventID, f = formName, o = objName, s = selection, a1 = auxData1, a2 = auxData2)
	{
		((delegate* unmanaged[Stdcall]<PD_WinEvtHandler*, char*, char*, char*, char*, int, int, int, int, byte, byte, byte, char*, char*, int>)**(void***)m_winEvtHandlerObj)(m_winEvtHandlerObj, e, f, o, s, mouseX, mouseY, mouseWheel, keyID, (byte)(shift ? 1 : 0), (byte)(ctrl ? 1 : 0), (byte)(alt ? 1 : 0), a1, a2);
	}
}//----------------------------------------------------------

/// <summary>
/// An event of a type that a component registered (registerEvent) goes to the engine's callback
/// object with that component's name.
/// </summary>
protected unsafe override void
	winEventCallback(String compName, String eventID, String formName, String objName, String selection, int mouseX, int mouseY, int mouseWheel, int keyID, bool shift, bool ctrl, bool alt, String auxData1, String auxData2)
{
	if (m_winEvtCallbackObj == null)
	{
		return;
	}
	fixed (char* c = compName, e = eventID, f = formName, o = objName, s = selection, a1 = auxData1, a2 = auxData2)
	{
		((delegate* unmanaged[Stdcall]<PD_WinEvtCallback*, char*, char*, char*, char*, char*, int, int, int, int, byte, byte, byte, char*, char*, int>)**(void***)m_winEvtCallbackObj)(m_winEvtCallbackObj, c, e, f, o, s, mouseX, mouseY, mouseWheel, keyID, (byte)(shift ? 1 : 0), (byte)(ctrl ? 1 : 0), (byte)(alt ? 1 : 0), a1, a2);
	}
}//----------------------------------------------------------

/// <summary>
/// A close request goes to the closing handler that the engine set; an answer of 0 keeps the form
/// open. The files don't show the handler's arguments: it takes the form's name, as the event
/// handler does.
/// </summary>
protected unsafe override void
	OnClosing(System.ComponentModel.CancelEventArgs e)
{
	base.OnClosing(e);
	if (m_winClosingCallBackObj == null)
	{
		return;
	}
	fixed (char* f = m_name)
	{
		if (((delegate* unmanaged[Stdcall]<PD_WinClosingHandler*, char*, int>)**(void***)m_winClosingCallBackObj)(m_winClosingCallBackObj, f) == 0)
		{
			e.Cancel = true;
		}
	}
}//----------------------------------------------------------

/// <summary>
/// The close goes to the closed handler, with the form's name as the closing handler takes it, once:
/// a close that comes while the handler runs is not handed on again.
/// </summary>
protected unsafe override void
	OnClosed(EventArgs e)
{
	base.OnClosed(e);
	if (m_winClosedCallBackObj == null || m_handlingOnClosed != 0)
	{
		return;
	}
	m_handlingOnClosed = 1;
	fixed (char* f = m_name)
	{
		((delegate* unmanaged[Stdcall]<PD_WinClosedHandler*, char*, int>)**(void***)m_winClosedCallBackObj)(m_winClosedCallBackObj, f);
	}
	m_handlingOnClosed = 0;
}//----------------------------------------------------------

/// <summary>
/// A designer command goes to the command handler. The files don't show the handler's arguments:
/// it takes the form's name first, as the event handler does, then the command's type and the
/// command, handed as a GCHandle (as getWinFormIntPtr hands the form) that is freed on return.
/// </summary>
protected unsafe override void
	addWinFormCommand(WFORM_CMD_TYPE cmdType, String formName, ref WFORM_CMD_STRUCT cmd)
{
	if (m_winFormCmdHandlerObj == null)
	{
		return;
	}
	GCHandle h = GCHandle.Alloc(cmd);
	fixed (char* f = formName)
	{
		((delegate* unmanaged[Stdcall]<PD_WinFormCmdHandler*, char*, int, void*, int>)**(void***)m_winFormCmdHandlerObj)(m_winFormCmdHandlerObj, f, (int)cmdType, (void*)(IntPtr)h);
	}
	h.Free();
}//----------------------------------------------------------

/// <summary>
/// A renamed widget goes to the name-changed handler with the form's name first, then the old and
/// the new name, as this method takes them (the files don't show the handler's arguments).
/// </summary>
protected unsafe override void
	winWidgetNameChanged(String formName, String oldName, String newName)
{
	if (m_winWidgetNameChangedCallBackObj == null)
	{
		return;
	}
	fixed (char* f = formName, o = oldName, n = newName)
	{
		((delegate* unmanaged[Stdcall]<PD_WinWidgetNameChangedHandler*, char*, char*, char*, int>)**(void***)m_winWidgetNameChangedCallBackObj)(m_winWidgetNameChangedCallBackObj, f, o, n);
	}
}//----------------------------------------------------------


public pd_wformx
	getOwnerForm()
{
	Module.PD_setUserError(0);

	return m_ownerForm;
}//----------------------------------------------------------


/// <summary>
/// Sets both the tracked owner and the Windows Forms Owner, so passing null clears both. This does
/// not add the form to the owner's owned set; call addOwnedForm on the owner for that.
/// </summary>
public int
setOwnerForm(pd_wformx form)
{
	Module.PD_setUserError(0);

	m_ownerForm = form;
	this.Owner = form;
	return 1;
}//----------------------------------------------------------


/// <summary>
/// Returns 1 when added, 0 for null or for a form that is already in the set, and 4 when allocation
/// fails.
/// </summary>
public int
	addOwnedForm(pd_wformx form)
{
	Module.PD_setUserError(0);

	//to aviod duplication, search the set:
	if (form == null)
	{
		return 0;
	}

	uint i;

	bool foundForm = false;

	// Compares references, so each form instance can appear in the set only once.
	for (i = 0; i < m_numOwnedForms; i++)
	{
		if (form == m_ownedForms[i])
		{
			foundForm = true;
		}

		if (foundForm)
		{
			break;
		}
	}//i-----------------

	if (foundForm)
	{
		return 0;
	}

	//now, we enlarge the set:
	pd_wformx[] tmpSet = new pd_wformx[m_numOwnedForms + 1];

	if (tmpSet == null)
	{
		return 4;
	}

	pd_wformx[] ownedFormsOld = m_ownedForms;

	for (i = 0; i < m_numOwnedForms; i++)
	{
		tmpSet[i] = ownedFormsOld[i];
	}//i----------------------


	tmpSet[m_numOwnedForms] = form;


	if (ownedFormsOld != null)
	{
		ownedFormsOld = null;
	}

	m_ownedForms = tmpSet;

	m_numOwnedForms++;

	return 1;

}//----------------------------------------------------------


/// <summary>
/// Returns 1 when removed and 0 for null, an empty set or a form that is not in the set; the other
/// forms keep their order.
/// </summary>
public int
	removeOwnedForm(pd_wformx form)
{
	Module.PD_setUserError(0);


	if (form == null)
	{
		return 0;
	}

	//check the case where the set is empty:
	if (m_numOwnedForms == 0)
	{
		return 0;
	}

	uint i;

	uint foundIdx = 0;

	bool foundForm = false;

	for (i = 0; i < m_numOwnedForms; i++)
	{
		if (form == m_ownedForms[i])
		{
			foundForm = true;
			foundIdx = i;
		}

		if (foundForm)
		{
			break;
		}
	}//i-----------------

	if (!foundForm)
	{
		return 0;
	}

	//now, we reduce the set:
	pd_wformx[] tmpSet = new pd_wformx[m_numOwnedForms - 1];

	if (tmpSet == null)
	{
		return 4;
	}

	uint numForms = m_numOwnedForms;
	pd_wformx[] ownedFormsOld = m_ownedForms;
	uint j = 0;
	for (i = 0; i < numForms; i++)
	{
		if (i != foundIdx)
		{
			tmpSet[j] =ownedFormsOld[i];
			j++;
		}
	}//i-----------------

	if (ownedFormsOld != null)
	{
		ownedFormsOld = null;
	}

	m_ownedForms = tmpSet;

	m_numOwnedForms--;

	return 1;

}//----------------------------------------------------------

/// <summary>
/// These image calls pass 0 as their first argument to the shared image store, unlike the icon
/// calls, which take none.
/// </summary>
public override int
	getNumImagesInImageDepository()
{
	return Module.pd_getNumImagesInImageDepository(0);
}//----------------------------

public override bool
addImageToImageDepository(Image img, int imgHandle)
{
	return Module.pd_addImageToImageDepository(0, img, imgHandle);
}//--------------------------------------------------------------

public override int
addImageToImageDepository(Image img)
{
	return Module.pd_addImageToImageDepository(0, img);
}//--------------------------------------------------------------

public override Image
	getImageFromImageDepository(int imgHandle)
{
	return Module.pd_getImageFromImageDepository(0, imgHandle);
}//--------------------------------------------------------------

public override int
	getImageHandleFromImageDepository(Image img)
{
	return Module.pd_getImageHandleFromImageDepository(0, img);
}//--------------------------------------------------------------

public override int
	getImageHandleFromListIndex(int index)
{
	return Module.pd_getImageHandleFromListIndex(0, index);
}//--------------------------------------------------------------

public override bool
	deleteImageFromImageDepository(Image img, bool dispose)
{
	return Module.pd_deleteImageFromImageDepository(0, img, dispose);
}

//--------------------------------------------------------------

public override bool
	deleteImageFromImageDepository(int imgHandle, bool dispose)
{
	return Module.pd_deleteImageFromImageDepository(0, imgHandle, dispose);
}//--------------------------------------------------------------

public override bool
	deleteAllImagesFromImageDepository(bool dispose)
{
	return Module.pd_deleteAllImagesFromImageDepository(0, dispose);
}//----------------------------

public override int
	getNumImageListsInImageListDepository()
{
	Module.PD_setUserError(0);

	// Image lists and icons live in shared stores, so every form sees the same contents.
	return Module.pd_getNumImageListsInImageListDepository();
}//----------------------------

public override bool
	getImageListEntryFromImageListDepository(int index, ref ImageList imgList, ref String name)
{
	Module.PD_setUserError(0);

	return Module.pd_getImageListEntryFromImageListDepository(index, ref imgList, ref name);
}//----------------------------

public override int
	getNumIconsInIconDepository()
{
	Module.PD_setUserError(0);

	return Module.pd_getNumIconsInIconDepository();
}//------------------------------------

public override bool
	addIconToIconDepository(Icon ic, int icHandle)
{
	Module.PD_setUserError(0);

	return Module.pd_addIconToIconDepository(ic, icHandle);


}//------------------------------------

public override int
	addIconToIconDepository(Icon ic)
{
	Module.PD_setUserError(0);

	return Module.pd_addIconToIconDepository(ic);

}//------------------------------------

public override Icon
	getIconFromIconDepository(int icHandle)
{
	Module.PD_setUserError(0);

	return Module.pd_getIconFromIconDepository(icHandle);

}//------------------------------------

public override int
	getIconHandleFromIconDepository(Icon ic)
{
	Module.PD_setUserError(0);

	return Module.pd_getIconHandleFromIconDepository(ic);

}//------------------------------------

public override int
	getIconHandleFromListIndex(int index)
{
	Module.PD_setUserError(0);

	return Module.pd_getIconHandleFromListIndex(index);

}//------------------------------------

public override bool
	deleteIconFromIconDepository(Icon ic, bool dispose)
{
	Module.PD_setUserError(0);

	return Module.pd_deleteIconFromIconDepository(ic, dispose);

}//------------------------------------

public override bool
	deleteIconFromIconDepository(int icHandle, bool dispose)
{
	Module.PD_setUserError(0);

	return Module.pd_deleteIconFromIconDepository(icHandle, dispose);

}//------------------------------------

public override bool
	deleteAllIconsFromIconDepository(bool dispose)
{
	Module.PD_setUserError(0);

	return Module.pd_deleteAllIconsFromIconDepository(dispose);
}//------------------------------------
};
