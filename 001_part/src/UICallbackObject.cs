/*
 * A callback object carrying raw program and local-system pointers, both null until a caller sets
 * them.
 */
using System.Windows.Forms;

using Widgets;

/***************  UI CALLBACK OBJECT  ***************/

public class UICallbackObject : VP_CallbackObject
{
	public unsafe VP_Program* m_prog; //VP_Program*
	public unsafe VP_LocalSys* m_localSys; //VP_LocalSys*

	public unsafe UICallbackObject ()
	{
		m_prog = null;
		m_localSys = null;
	}
}
