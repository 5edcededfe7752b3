using System.Collections.Generic;
using System;
using System.Windows.Forms;

using Widgets;

/***************  VP_ServSelListBox  ***************/
public partial class VP_ServSelListBox
{
	public ListBox m_lb;
	public Form m_form;
	public unsafe VP_Component* m_vcomp; //VP_Component
	public string m_oldServiceName;
	public unsafe PD_VarArr* m_servicesList; //PD_VarArr
	public unsafe PD_VarArr* m_serviceDescsList; //PD_VarArr
	public ToolTip m_tooltip;

	public void close ()
	{
		// Resets the user error state on every call, even when nothing is left to close.
		Module.PD_setUserError(0);

		// Removing the list from the form before disposing it keeps the form from holding a
		// disposed control; nulling m_lb makes a second close do nothing.
		if (m_lb is not null && m_form is not null)
		{
			m_form.KeyPreview = true;
			m_form.Controls.Remove(m_lb);
			m_lb.Dispose();
			m_lb = null;
		}
	}

	// Handles a double-click on the listbox, and Enter from keyUp with null args: the choice ends
	// the selection, so the list closes.
	public void doubleClick (object sender, EventArgs args)
	{
		Module.PD_setUserError(0);
		close();
	}

	// Handles keyboard up-events for the listbox
	public void keyUp (object sender, KeyEventArgs args)
	{
		Module.PD_setUserError(0);

		if (args is not null)
		{
			switch (args.KeyValue)
			{
				// Enter acts like a double-click; the null event args must be accepted there.
				case (int)Keys.Return:
					doubleClick(sender, null);
					break;
				case (int)Keys.Up:
					int index = m_lb.SelectedIndex;
					// Skips -1 (no selection) so the current selection stays as it is.
					if (index >= 0 && index < m_lb.Items.Count)
					{
						m_lb.SelectedIndex = index;
					}
					break;
				case (int)Keys.Down:
					index = m_lb.SelectedIndex;
					if (index >= 0 && index < m_lb.Items.Count)
					{
						m_lb.SelectedIndex = index;
					}
					break;
			}
			// Marked handled for every key, not only the three matched.
			args.Handled = true;
		}
	}
}
