/*
 * Maintains a set of pens keyed by non-negative integer handles, stored in an array whose length
 * equals m_num after every change. A pen is added either under a chosen handle or under the lowest
 * free one, which the private getNewHandle supplies. Once stored, a pen can be found by handle, by
 * reference or by position in insertion order. Removal rebuilds a shorter array without the entry
 * and can dispose the pen. Failures are reported as false or -1.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

class PD_PenEntry
{
	public int handle;
	public Pen pen;
	public PD_PenEntry()
	{
		handle = -1;
		pen = null;
	}
};

class PD_penDepositoryManager
{
	/// <summary>
	/// Entry count, matched to m_penSet.Length after every resize.
	/// </summary>
	int m_num;
	PD_PenEntry[] m_penSet;

	/// <summary>
	/// get unused handle
	/// </summary>
	/// <returns></returns>
	int
	getNewHandle()
	{


		// Tries 0, 1, 2 and so on until no stored entry holds the value; with handles {1, 2} the
		// answer is 0.
		int foundHandle = 0;
		int i;
		bool handleExists;
		bool alreadyReset = false;

		for (; ; )
		{
			handleExists = false;
			for (i = 0; i < m_num; i++)
			{
				if (foundHandle == m_penSet[i].handle)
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
			// An increment past int.MaxValue wraps negative in unchecked arithmetic; one restart
			// from 0 is allowed, and a second wrap returns -1 because no handle is free.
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


	public PD_penDepositoryManager()
	{
		m_num = 0;
		m_penSet = new PD_PenEntry[0];
	}//-------------------

	public int getNumPens()
	{
		return m_num;
	}//---------------------------

	public Boolean
	addPen(Pen pen, int penHandle)
	{
		if (pen == null)
		{
			return false;
		}

		if (m_penSet == null)
		{
			return false;
		}

		if (penHandle < 0)
		{
			return false;
		}

		// Stored pens are never null, so a non-null lookup means the handle is in use and the pen
		// is refused.
		if (getPen(penHandle) != null)
		{
			return false;
		}

		PD_PenEntry[] tmpSet;

		int i;

		tmpSet = m_penSet;
		/* now, reallocate: */
		m_penSet = new PD_PenEntry[m_num + 1];
		if (m_penSet == null)
		{

			return false;
		}

		//copy:
		for (i = 0; i < m_num; i++)
		{
			// Each surviving entry is a new object carrying the same handle and pen reference.
			m_penSet[i] = new PD_PenEntry();
			if (m_penSet[i] == null)
			{
				m_penSet = tmpSet;
				return (false);
			}

			m_penSet[i].handle = tmpSet[i].handle;
			m_penSet[i].pen = tmpSet[i].pen;
		}//i

		/* insert: */
		m_penSet[m_num] = new PD_PenEntry();
		if (m_penSet[m_num] == null)
		{

			m_penSet = tmpSet;
			return false;
		}

		m_penSet[m_num].handle = penHandle;
		m_penSet[m_num].pen = pen;
		// Incremented last so m_num matches the array length, which is now one larger.
		m_num = m_num + 1;

		return true;

	}//----------------------------------------------------------

	public int
	addPen(Pen pen)
	{
		if (pen == null)
		{
			return -1;
		}

		if (m_penSet == null)
		{
			return -1;
		}

		// A negative result means every handle is taken.
		int penHandle = getNewHandle();

		if (penHandle < 0)
		{
			return -1;
		}

		if (!addPen(pen, penHandle))
		{
			return -1;
		}

		return penHandle;
	}//-------------------------------------------------

	public Pen
	getPen(int penHandle)
	{
		if (penHandle < 0)
		{
			return null;
		}

		if (m_penSet == null)
		{
			return null;
		}

		int i;

		for (i = 0; i < m_num; i++)
		{
			if (penHandle == m_penSet[i].handle)
			{
				return m_penSet[i].pen;
			}
		}//i-------------
		return (null);
	}//---------------------------

	public int
	getPenHandle(Pen pen)
	{
		if (pen == null)
		{
			return (-1);
		}

		if (m_penSet == null)
		{
			return (-1);
		}

		int i;

		for (i = 0; i < m_num; i++)
		{
			// Reference comparison: a pen stored under two handles reports the earlier one.
			if (pen == m_penSet[i].pen)
			{
				return m_penSet[i].handle;
			}
		}//i-------------

		return -1;
	}//---------------------------

	public int
	getPenListIndex(int penHandle)
	{
		if (penHandle < 0)
		{
			return 0;
		}

		if (m_penSet == null)
		{
			return (0);
		}

		int i;

		for (i = 0; i < m_num; i++)
		{
			if (penHandle == m_penSet[i].handle)
			{
				return i;
			}
		}//i-------------

		// -1 when no entry has the handle.
		return -1;
	}//---------------------------

	public int
	getPenHandleFromListIndex(int index)
	{
		if (m_penSet == null)
		{
			return (-1);
		}

		// Out-of-range indexes, including any index on an empty set, give -1.
		if (index >= 0 && index < m_num)
			return m_penSet[index].handle;

		return -1;
	}//---------------------------

	public Boolean
	deletePen(Pen pen, Boolean dispose)
	{
		if (pen == null)
		{
			return false;
		}

		if (m_penSet == null)
		{
			return false;
		}

		// Only the first entry holding this pen goes; a second handle for the same pen stays.
		int penHandle = getPenHandle(pen);

		if (penHandle < 0)
		{
			return false;
		}

		if (!deletePen(penHandle, dispose))
		{
			return false;
		}

		return true;

	}//------------------------

	public Boolean
	deletePen(int penHandle, Boolean dispose)
	{
		if (penHandle < 0)
		{
			return false;
		}

		if (m_penSet == null)
		{
			return false;
		}

		// An absent handle is refused while the old array is still in place.
		if (getPenListIndex(penHandle) < 0)
		{
			return false;
		}

		int i;
		int j;

		PD_PenEntry[] tmpSet;


		tmpSet = m_penSet;

		// One slot fewer: handles are unique, so the loop skips exactly one entry and fills every
		// remaining slot in order.
		m_penSet = new PD_PenEntry[m_num - 1];

		if (m_penSet == null)
		{

			return false;
		}

		for (i = 0, j = 0; i < m_num; i++)
		{
			if (penHandle == tmpSet[i].handle)
			{
				// Disposal happens only when asked; otherwise the pen stays with the caller.
				if (dispose)
				{
					if (tmpSet[i].pen != null)
					{
						tmpSet[i].pen.Dispose();
						tmpSet[i].pen = null;
					}
				}
				continue;
			}
			else
			{
				m_penSet[j] = new PD_PenEntry();
				if (m_penSet[j] == null)
				{
					m_penSet = tmpSet;
					return false;
				}
				m_penSet[j].handle = tmpSet[i].handle;
				m_penSet[j].pen = tmpSet[i].pen;

				j++;
			}
		}//i-----------------------------

		m_num--;

		return true;


	}//-------------------------

	public Boolean
	deleteAllPens(Boolean dispose)
	{
		/* 
		 * dispose before to make sure m_penSet != NULL:
		 */
		if (dispose)
		{
			int i;
			for (i = 0; i < m_num; i++)
			{
				if (m_penSet[i].pen != null)
				{
					m_penSet[i].pen.Dispose();
					m_penSet[i].pen = null;
				}
			}
		}

		// Without dispose the pens are dropped from the set but left undisposed.
		m_num = 0;

		m_penSet = new PD_PenEntry[0];

		return true;
	}//---------------------------

};//Class
