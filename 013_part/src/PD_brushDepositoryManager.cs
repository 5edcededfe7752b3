/*
 * Keeps a registry of brushes, each stored with a non-negative integer handle and a caller-given
 * type, in an array that is rebuilt to exactly m_num entries on every change. Adding takes either
 * a handle from the caller or the lowest one not in use. Lookups go by handle, by brush reference
 * or by list position, which follows insertion order. Deleting copies every other entry into a
 * shorter array and can dispose the removed brush. Failures return false or -1 instead of
 * throwing.
 */
using System;
using System.Drawing;
using System.Windows.Forms;


class PD_BrushEntry
{
	/// <summary>
	/// Key for lookups, unique among stored entries; -1 until set.
	/// </summary>
	public int handle;
	public Brush brush;
	public int type;

	public PD_BrushEntry()
	{
		handle = -1;
		brush = null;
		type = 0;
	}
};

class PD_brushDepositoryManager
{
	/// <summary>
	/// Count of entries, kept equal to m_brushSet.Length by every method that resizes the array.
	/// </summary>
	int m_num;
	PD_BrushEntry[] m_brushSet;

	public PD_brushDepositoryManager()
	{
		m_num = 0;
		m_brushSet = new PD_BrushEntry[0];
	}//-------------------
	/// <summary>
	/// get unused handle
	/// </summary>
	/// <returns></returns>
	public int
	getNewHandle()
	{


		// Candidates are tried upward from 0 and the first one no entry holds is returned, so
		// handles {0, 1, 3} give 2; each candidate costs a full pass over the set.
		int foundHandle = 0;
		int i;
		bool handleExists;
		bool alreadyReset = false;

		for (; ; )
		{
			handleExists = false;
			for (i = 0; i < m_num; i++)
			{
				if (foundHandle == m_brushSet[i].handle)
				{
					handleExists = true;
					break;
				}
			}//i------------------------

			if (!handleExists)
			{
				break;
			}

			foundHandle++;
			// Past int.MaxValue the unchecked increment turns negative; the search restarts at 0
			// once, and a second wrap means every handle is taken, giving -1.
			if (foundHandle < 0)
			{
				if (alreadyReset)
				{
					return -1;
				}
				foundHandle = 0;
				alreadyReset = true;

			}


		}//until found


		return foundHandle;

	}//---------------------------

	public int getNumBrushes()
	{
		return m_num;
	}//---------------------------

	public Boolean
	addBrush(Brush brush, int type, int brushHandle)
	{
		if (brush == null)
		{
			return false;
		}

		if (m_brushSet == null)
		{
			return false;
		}

		if (brushHandle < 0)
		{
			return false;
		}

		// A stored brush is never null, so a non-null result means the handle is already taken and
		// the add is refused.
		if (getBrush(brushHandle) != null)
		{
			return false;
		}

		PD_BrushEntry[] tmpSet;

		int i;

		// The old array stays in tmpSet so its entries can be copied across; only the brush
		// references are copied, so both arrays share the same brush objects.
		tmpSet = m_brushSet;
		/* now, reallocate: */
		m_brushSet = new PD_BrushEntry[m_num + 1];
		if (m_brushSet == null)
		{

			return false;
		}

		//copy:
		for (i = 0; i < m_num; i++)
		{
			m_brushSet[i] = new PD_BrushEntry();
			if (m_brushSet[i] == null)
			{
				m_brushSet = tmpSet;
				return (false);
			}

			m_brushSet[i].handle = tmpSet[i].handle;
			m_brushSet[i].brush = tmpSet[i].brush;
			m_brushSet[i].type = tmpSet[i].type;
		}//i

		/* insert: */
		m_brushSet[m_num] = new PD_BrushEntry();
		if (m_brushSet[m_num] == null)
		{

			m_brushSet = tmpSet;
			return false;
		}

		m_brushSet[m_num].handle = brushHandle;
		m_brushSet[m_num].brush = brush;
		m_brushSet[m_num].type = type;

		// Counting up only after the new entry is filled keeps m_num equal to the array length;
		// with 2 entries the new one lands at index 2 and m_num becomes 3.
		m_num = m_num + 1;

		return true;

	}//----------------------------------------------------------

	public int
	addBrush(Brush brush, int type)
	{
		if (brush == null)
		{
			return -1;
		}

		if (m_brushSet == null)
		{
			return -1;
		}

		// Lowest free handle; a negative result means none is left.
		int brushHandle = getNewHandle();

		if (brushHandle < 0)
		{
			return -1;
		}

		if (!addBrush(brush, type, brushHandle))
		{
			return -1;
		}

		return brushHandle;
	}//-------------------------------------------------

	public Brush
	getBrush(int brushHandle)
	{
		if (brushHandle < 0)
		{
			return null;
		}

		if (m_brushSet == null)
		{
			return null;
		}

		int i;

		for (i = 0; i < m_num; i++)
		{
			if (brushHandle == m_brushSet[i].handle)
			{
				return m_brushSet[i].brush;
			}
		}//i-------------

		return (null);
	}//---------------------------

	public int
	getBrushHandle(Brush brush)
	{
		if (brush == null)
		{
			return (-1);
		}

		if (m_brushSet == null)
		{
			return (-1);
		}

		int i;

		for (i = 0; i < m_num; i++)
		{
			// Matches by reference, so a brush added under two handles yields the entry nearest
			// the front.
			if (brush == m_brushSet[i].brush)
			{
				return m_brushSet[i].handle;
			}
		}//i-------------

		return -1;
	}//---------------------------

	public int
	getBrushListIndex(int brushHandle)
	{
		if (brushHandle < 0)
		{
			return 0;
		}

		if (m_brushSet == null)
		{
			return (0);
		}

		int i;

		// Positions follow insertion order, since adds append and deletes keep the rest in
		// sequence.
		for (i = 0; i < m_num; i++)
		{
			if (brushHandle == m_brushSet[i].handle)
			{
				return i;
			}
		}//i-------------

		// -1 marks a handle that no entry holds.
		return -1;
	}//---------------------------

	public int
	getBrushHandleFromListIndex(int index)
	{
		if (m_brushSet == null)
		{
			return (-1);
		}

		if (index >= 0 && index < m_num)
			return m_brushSet[index].handle;

		return -1;
	}//---------------------------

	public Boolean
	deleteBrush(Brush brush, Boolean dispose)
	{
		if (brush == null)
		{
			return false;
		}

		if (m_brushSet == null)
		{
			return false;
		}

		// Only the first entry holding this brush is removed.
		int brushHandle = getBrushHandle(brush);

		if (brushHandle < 0)
		{
			return false;
		}

		if (!deleteBrush(brushHandle, dispose))
		{
			return false;
		}

		return true;

	}//------------------------

	public Boolean
	deleteBrush(int brushHandle, Boolean dispose)
	{
		if (brushHandle < 0)
		{
			return false;
		}

		if (m_brushSet == null)
		{
			return false;
		}

		// An absent handle is refused before any array is replaced.
		if (getBrushListIndex(brushHandle) < 0)
		{
			return false;
		}

		int i;
		int j;

		PD_BrushEntry[] tmpSet;


		tmpSet = m_brushSet;

		// Handles are unique, so exactly one entry is skipped and the copy fills all m_num - 1
		// slots; handles [0, 2, 5] minus 2 leave [0, 5].
		m_brushSet = new PD_BrushEntry[m_num - 1];

		if (m_brushSet == null)
		{

			return false;
		}

		for (i = 0, j = 0; i < m_num; i++)
		{
			if (brushHandle == tmpSet[i].handle)
			{
				// The removed brush is disposed only on request; otherwise the caller keeps
				// ownership of it.
				if (dispose)
				{
					if (tmpSet[i].brush != null)
					{
						tmpSet[i].brush.Dispose();
						tmpSet[i].brush = null;
					}
				}
				continue;
			}
			else
			{
				m_brushSet[j] = new PD_BrushEntry();

				if (m_brushSet[j] == null)
				{
					m_brushSet = tmpSet;
					return false;
				}

				m_brushSet[j].handle = tmpSet[i].handle;
				m_brushSet[j].brush = tmpSet[i].brush;
				m_brushSet[j].type = tmpSet[i].type;

				j++;
			}
		}//i-----------------------------

		m_num--;

		return true;

	}//-------------------------

	public Boolean
	deleteAllBrushes(Boolean dispose)
	{
		/* 
		 * dispose before to make sure m_brushSet != NULL:
		 */
		if (dispose)
		{
			int i;
			for (i = 0; i < m_num; i++)
			{
				if (m_brushSet[i].brush != null)
				{
					m_brushSet[i].brush.Dispose();
					m_brushSet[i].brush = null;
				}
			}
		}

		// Without dispose the brushes are only dropped from the registry and stay usable by
		// whoever holds them.
		m_num = 0;

		m_brushSet = new PD_BrushEntry[0];

		return true;
	}//---------------------------

};//Class
