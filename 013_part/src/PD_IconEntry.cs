/*
 * Pairs an icon with a handle, -1 until set, and a persistable flag.
 */
using System.Windows.Forms;
using System.Drawing;

class PD_IconEntry
{
	public int handle;
	public Icon ic;
	public bool persistable;

	public PD_IconEntry()
	{
		handle = -1;
		ic = null;
		persistable = true;
	}
};
