using Widgets;

internal class VP_CmdStackEditor : VP_CmdStackEditorCallback
{
	unsafe VP_System* m_sys; //VP_System*
	unsafe VP_Program* m_prog; //VP_Program*
	unsafe VP_LocalSys* m_localSys; //VP_LocalSys*
	unsafe HDC__* m_hDC; //HDC
	VP_CmdStackViewer m_cmdStackViewer;

	public unsafe VP_CmdStackEditor (VP_System* sys, VP_Program* prog, VP_LocalSys* localSys,
		HDC__* hDC)
	{
		m_sys = sys;
		m_prog = prog;
		m_localSys = localSys;
		m_hDC = hDC;
		// The viewer starts null and is created only when needed; the pointers are stored as
		// given.
		m_cmdStackViewer = null;
	}

	// Opens the command-stack viewer, created on first use, with this editor as its callback.
	public void edit ()
	{
		Module.PD_setUserError(0);
		if (m_cmdStackViewer is null || m_cmdStackViewer.IsDisposed)
		{
			m_cmdStackViewer = new VP_CmdStackViewer();
			m_cmdStackViewer.setEditorObject(this);
		}
		m_cmdStackViewer.ShowDialog();
	}

	// The chosen command becomes the current one, and the program is drawn again with the editor's
	// system, program, local system and device context.
	public override unsafe void commandSelected (int index)
	{
		Module.PD_setUserError(0);
		m_cmdStackViewer.setCurCmdIndex(index);
		Module.VP_drawProgram(m_sys, m_prog, m_localSys, m_hDC, 1);
	}

	// The viewer leaves its list to the editor: purged commands leave it here.
	public override void purgeStack ()
	{
		Module.PD_setUserError(0);
		m_cmdStackViewer.deleteAllItems();
	}
}
