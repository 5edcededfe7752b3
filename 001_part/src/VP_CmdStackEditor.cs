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
}
