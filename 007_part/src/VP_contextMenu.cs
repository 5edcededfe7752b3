using System.Windows.Forms;

/// <summary>
/// Wraps a Windows Forms ContextMenu together with its option list.
/// </summary>
public class VP_contextMenu {
	
	//The object that actually represents the menu
	private System.Windows.Forms.ContextMenu m_contextMenu;
	/// <summary>
	/// Pointer field requires the project to compile with unsafe code enabled.
	/// </summary>
	private unsafe int** m_optionsList;

}
