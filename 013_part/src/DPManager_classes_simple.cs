/*
 * Keeps three in-memory registries: icons and images, each stored under a nonnegative integer
 * handle, and ImageList objects stored under a unique string name. Each registry holds a count and
 * an array whose length equals that count, so every add or delete builds a new array one larger or
 * smaller and copies the entries into fresh entry objects. Icon and image callers can add through
 * the one-argument add, which returns the existing handle when the same or an equal object is
 * already stored and otherwise assigns the lowest free handle. The persistable flags support a
 * sweep: reset all flags, set them again for entries still in use, then delete the rest.
 */
using System.Drawing;
using System.Windows.Forms;
using obvafen;

/// <summary>
/// Registry of Icon objects keyed by handle; m_num always equals m_icSet.Length after each public
/// call returns, and handles within it are unique and nonnegative.
/// </summary>
class PD_iconDepositoryManager {
	private int m_num;
	private PD_IconEntry[] m_icSet;
	/// <summary>
	/// Tries candidates upward from 0 and returns the first one no entry uses, so handles freed by
	/// deletes are reused; with handles 0, 1 and 3 stored, 0 and 1 are taken and 2 is returned.
	/// Every candidate rescans the whole array.
	/// </summary>
	private int getNewHandle() {
		int foundHandle;
		int i;
		bool handleExists;
		bool alreadyReset;
		foundHandle = 0;
		alreadyReset = false;
		while (true) {
			i = 0;
			handleExists = false;
			for (; i < m_num; i++) {
				if (foundHandle == m_icSet[i].handle) handleExists = true;
			}
			if (!handleExists) break;
			foundHandle++;
			// Incrementing past int.MaxValue wraps to a negative value in the default unchecked
			// context; the search restarts once at 0, and a second wrap returns -1 to mean no
			// handle is free.
			if (foundHandle < 0) {
				if (alreadyReset) return -1;
				foundHandle = 0;
				alreadyReset = true;
			}
		}
		return foundHandle;
	}
	/// <summary>
	/// Returns the array position of the handle, or -1 when no entry has it; a negative handle or
	/// null array yields 0, so callers reject negative handles before calling, as both persistable
	/// accessors do.
	/// </summary>
	private int getIconIndexFromHandle(int icHandle) {
		int i;
		if (icHandle < 0) return 0;
		if (null == m_icSet) return 0;
		for (i = 0; i < m_num; i++) {
			if (icHandle == m_icSet[i].handle) return i;
		}
		return -1;
	}
	public PD_iconDepositoryManager() {
		m_num = 0;
		m_icSet = new PD_IconEntry[0];
	}
	public int getNumIcons() {
		return m_num;
	}
	/// <summary>
	/// Rejects a null icon, a negative handle, or a handle getIcon already resolves. Existing
	/// entries are copied in order into new entry objects, the new entry is appended as
	/// persistable, and the count is raised last so it matches the new array length.
	/// </summary>
	public bool addIcon(Icon ic, int icHandle) {
		int i;
		PD_IconEntry[] oldIcSet;
		if (null == ic) return false;
		if (null == m_icSet) return false;
		if (icHandle < 0) return false;
		if (null != getIcon(icHandle)) return false;
		// The previous array is kept so the failure branches below can put it back.
		oldIcSet = m_icSet;
		m_icSet = new PD_IconEntry[m_num + 1];
		if (null == m_icSet) return false;
		for (i = 0; i < m_num; i++) {
			m_icSet[i] = new PD_IconEntry();
			if (null == m_icSet[i]) {
				m_icSet = oldIcSet;
				return false;
			}
			m_icSet[i].handle = oldIcSet[i].handle;
			m_icSet[i].ic = oldIcSet[i].ic;
			m_icSet[i].persistable = oldIcSet[i].persistable;
		}
		m_icSet[m_num] = new PD_IconEntry();
		if (null == m_icSet[m_num]) {
			m_icSet = oldIcSet;
			return false;
		}
		m_icSet[m_num].handle = icHandle;
		m_icSet[m_num].ic = ic;
		m_icSet[m_num].persistable = true;	
		m_num++;
		return true;
	}
	/// <summary>
	/// Returns the handle of a matching stored icon when there is one, so adding the same Icon
	/// object twice gives the same handle and stores one entry; otherwise it allocates a new
	/// handle. Returns -1 on null input or when no handle is free.
	/// </summary>
	public int addIcon(Icon ic) {
		int icHandle;
		if (null == ic) return -1;
		if (null == m_icSet) return -1;
		if ((icHandle = getIconHandle(ic, true)) >= 0) return icHandle;
		if ((icHandle = getNewHandle()) < 0) return -1;
		if (!addIcon(ic, icHandle)) return -1;
		return icHandle;
	}
	public Icon getIcon(int icHandle) {
		int i;
		if (icHandle < 0) return null;
		if (null == m_icSet) return null;
		for (i = 0; i < m_num; i++) {
			if (icHandle == m_icSet[i].handle) return m_icSet[i].ic;
		}
		return null;
	}
	/// <summary>
	/// Walks entries in array order, matching by reference first and, when checkIconData is set,
	/// through PD_WinTools.iconsEqual; the first match wins and -1 means none.
	/// </summary>
	public int getIconHandle(Icon ic, bool checkIconData) {
		int i;
		if (null == ic) return -1;
		if (null == m_icSet) return -1;
		for (i = 0; i < m_num; i++) {
			if (ic == m_icSet[i].ic)
				return m_icSet[i].handle;
			else
				if (checkIconData && obvafen.PD_WinTools.iconsEqual(ic, m_icSet[i].ic)) 
					return m_icSet[i].handle; 
		}
		return -1;
	}
	/// <summary>
	/// List indexes are array positions, which shift after any delete, so unlike handles they are
	/// not stable across calls.
	/// </summary>
	public int getIconHandleFromListIndex(int index) {
		if (null == m_icSet) return -1;
		if (index >= 0 && index < m_num)
			return m_icSet[index].handle;
		return -1;
	}
	public int getPersistableCount() {
		int c;
		int r;
		if (null == m_icSet) return 0;
		r = 0;
		for (c = 0; c < m_num; c++) {
			if (m_icSet[c].persistable) r++;
		}
		return r;
	}
	public bool getIconHandlePersistable(int icHandle) {
		int icHandleIndex;
		if (null == m_icSet) return false;
		if (icHandle < 0) return false;
		if ((icHandleIndex = getIconIndexFromHandle(icHandle)) < 0) return false;
		return m_icSet[icHandleIndex].persistable;
	}
	public bool setIconHandlePersistable(int icHandle, bool persistable) {
		int icHandleIndex;
		if (null == m_icSet) return false;
		if (icHandle < 0) return false;
		if ((icHandleIndex = getIconIndexFromHandle(icHandle)) < 0) return false;
		m_icSet[icHandleIndex].persistable = persistable;
		return true;
	}
	/// <summary>
	/// First step of the sweep: after this, set the flag again for each handle still used, then
	/// call deleteNonPersistableIcons.
	/// </summary>
	public bool resetAllIconHandlePersistable() {
		int i;
		if (null == m_icSet) return false;
		for (i = 0; i < m_num; i++)
			m_icSet[i].persistable = false;
		return true;
	}
	/// <summary>
	/// Builds an array sized to the persistable count and copies flagged entries in order with
	/// their handles. Icons of unflagged entries are always disposed here; there is no dispose
	/// option. When every entry is persistable, including the empty case, it returns true without
	/// changes.
	/// </summary>
	public bool deleteNonPersistableIcons() {
		int i, j;
		PD_IconEntry[] oldIcSet;
		int oldPersistableCount;
		if (null == m_icSet) return false;
		oldPersistableCount = getPersistableCount();
		if (oldPersistableCount == m_num) return true;
		oldIcSet = m_icSet;
		m_icSet = new PD_IconEntry[oldPersistableCount];
		if (null == m_icSet) return false;
		for (i = 0, j = 0; i < m_num; i++) {
			if (!oldIcSet[i].persistable) {
				if (null != oldIcSet[i].ic) {
					oldIcSet[i].ic.Dispose();
					oldIcSet[i].ic = null;
				}
			}
			else {
				m_icSet[j] = new PD_IconEntry();
				if (null == m_icSet[j]) {
					m_icSet = oldIcSet;
					return false;
				}
				m_icSet[j].handle = oldIcSet[i].handle;
				m_icSet[j].ic = oldIcSet[i].ic;
				m_icSet[j].persistable = oldIcSet[i].persistable;
				j++;
			}
		}
		// The count changes only after the loop because the loop bound reads the old count.
		m_num = oldPersistableCount;
		return true;
	}
	/// <summary>
	/// Looks the icon up by reference only, so an equal but distinct Icon object is not found.
	/// </summary>
	public bool deleteIcon(Icon ic, bool dispose) {
		int icHandle;
		if (null == ic) return false;
		if (null == m_icSet) return false;
		if ((icHandle = getIconHandle(ic,false)) < 0) return false;
		return deleteIcon(icHandle, dispose);
	}
	/// <summary>
	/// The getIcon check guarantees the handle is stored, so m_num is at least 1 and the new array
	/// size m_num - 1 is never negative. The removed entry's icon is disposed only on request, and
	/// the remaining entries keep their order and handles.
	/// </summary>
	public bool deleteIcon(int icHandle, bool dispose) {
		int i, j;
		PD_IconEntry[] oldIcSet;
		if (icHandle < 0) return false;
		if (null == m_icSet) return false;
		if (null == getIcon(icHandle)) return false;
		oldIcSet = m_icSet;
		m_icSet = new PD_IconEntry[m_num - 1];
		if (null == m_icSet) return false;
		for (i = 0, j = 0; i < m_num; i++) {
			if (icHandle == oldIcSet[i].handle) {
				if (dispose && (null != oldIcSet[i].ic))
					oldIcSet[i].ic.Dispose();
				oldIcSet[i].ic = null;
			}
			else {
				m_icSet[j] = new PD_IconEntry();
				if (null == m_icSet[j]) {
					m_icSet = oldIcSet;
					return false;
				}
				m_icSet[j].handle = oldIcSet[i].handle;
				m_icSet[j].ic = oldIcSet[i].ic;
				m_icSet[j].persistable = oldIcSet[i].persistable;
				j++;
			}
		}
		m_num--;
		return true;
	}
	/// <summary>
	/// With dispose false, the icons remain alive for the caller; the registry is emptied either
	/// way and the call returns true.
	/// </summary>
	public bool deleteAllIcons(bool dispose) {
		int i;
		if (dispose) {
			for (i = 0; i < m_num; i++) {
				if (null != m_icSet[i].ic) {
					m_icSet[i].ic.Dispose();
					m_icSet[i].ic = null;
				}
			}
		}
		m_num = 0;
		m_icSet = new PD_IconEntry[0];
		return true;
	}
}

/// <summary>
/// Handle defaults to -1, which no registry lookup accepts, and persistable defaults to true.
/// </summary>
class PD_ImageEntry {
    public int handle = -1;
    public Image img = null;
    public bool persistable = true;
    public PD_ImageEntry()
    {
    }
};


/// <summary>
/// Same structure, invariants and handle rules as the icon registry, applied to Image objects.
/// </summary>
class PD_imageDepositoryManager {
	private int m_num;
	private PD_ImageEntry[] m_imgSet;
	/// <summary>
	/// Same lowest-free search as the icon registry, with one restart at 0 after overflow before
	/// giving up with -1.
	/// </summary>
	private int getNewHandle() {
		int foundHandle;
		int i;
		bool handleExists;
		bool alreadyReset;
		foundHandle = 0;
		alreadyReset = false;
		while (true) {
			i = 0;
			handleExists = false;
			for (; i < m_num; i++) {
				if (foundHandle == m_imgSet[i].handle) handleExists = true;
			}
			if (!handleExists) break;
			foundHandle++;
			if (foundHandle < 0) {
				if (alreadyReset) return -1;
				foundHandle = 0;
				alreadyReset = true;
			}
		}
		return foundHandle;
	}
	/// <summary>
	/// Returns -1 when the handle is not stored, but 0 for a negative handle, so callers reject
	/// negatives first.
	/// </summary>
	private int getImageIndexFromHandle(int imgHandle) {
		int i;
		if (imgHandle < 0) return 0;
		if (null == m_imgSet) return 0;
		for (i = 0; i < m_num; i++) {
			if (imgHandle == m_imgSet[i].handle) return i;
		}
		return -1;
	}
	public PD_imageDepositoryManager() {
		m_num = 0;
		m_imgSet = new PD_ImageEntry[0];
	}
	public int getNumImages() {
		return m_num;
	}
	/// <summary>
	/// Rejects null, negative or already-used handles, then appends a persistable entry after
	/// copying the existing ones in order.
	/// </summary>
	public bool addImage(Image img, int imgHandle) {
		int i;
		PD_ImageEntry[] oldImgSet;
		if (null == img) return false;
		if (null == m_imgSet) return false;
		if (imgHandle < 0) return false;
		if (null != getImage(imgHandle)) return false;
		oldImgSet = m_imgSet;
		m_imgSet = new PD_ImageEntry[m_num + 1];
		if (null == m_imgSet) return false;
		for (i = 0; i < m_num; i++) {
			m_imgSet[i] = new PD_ImageEntry();
			if (null == m_imgSet[i]) {
				m_imgSet = oldImgSet;
				return false;
			}
			m_imgSet[i].handle = oldImgSet[i].handle;
			m_imgSet[i].img = oldImgSet[i].img;
			m_imgSet[i].persistable = oldImgSet[i].persistable;
		}
		m_imgSet[m_num] = new PD_ImageEntry();
		if (null == m_imgSet[m_num]) {
			m_imgSet = oldImgSet;
			return false;
		}
		m_imgSet[m_num].handle = imgHandle;
		m_imgSet[m_num].img = img;
		m_imgSet[m_num].persistable = true;	
		m_num++;
		return true;
	}
	/// <summary>
	/// Reuses the handle of an image matched by reference or by PD_WinTools.imagesEqual, otherwise
	/// assigns the lowest free handle; -1 signals null input or exhaustion.
	/// </summary>
	public int addImage(Image img) {
		int imgHandle;
		if (null == img) return -1;
		if (null == m_imgSet) return -1;
		if ((imgHandle = getImageHandle(img, true)) >= 0) return imgHandle;
		if ((imgHandle = getNewHandle()) < 0) return -1;
		if (!addImage(img, imgHandle)) return -1;
		return imgHandle;
	}
	public Image getImage(int imgHandle) {
		int i;
		if (imgHandle < 0) return null;
		if (null == m_imgSet) return null;
		for (i = 0; i < m_num; i++) {
			if (imgHandle == m_imgSet[i].handle) return m_imgSet[i].img;
		}
		return null;
	}
	/// <summary>
	/// First match in array order wins; data comparison runs only for entries that are not the same
	/// reference.
	/// </summary>
	public int getImageHandle(Image img, bool checkImageData) {
		int i;
		if (null == img) return -1;
		if (null == m_imgSet) return -1;
		for (i = 0; i < m_num; i++) {
			if (img == m_imgSet[i].img)
				return m_imgSet[i].handle;
			else
				if (checkImageData && obvafen.PD_WinTools.imagesEqual(img, m_imgSet[i].img)) 
					return m_imgSet[i].handle; 
		}
		return -1;
	}
    public int getImageHandleFromListIndex(int index)
    {
        if (null == m_imgSet) return -1;
        if (index >= 0 && index < m_num)
            return m_imgSet[index].handle;
        return -1;
    }
    public int getPersistableCount()
    {
        int c;
        int r;
        if (null == m_imgSet) return 0;
        r = 0;
        for (c = 0; c < m_num; c++)
        {
            if (m_imgSet[c].persistable) r++;
        }
        return r;
    }
    /// <summary>
    /// Unknown or negative handles read as not persistable.
    /// </summary>
    public bool getImageHandlePersistable(int imgHandle)
    {
        int imgHandleIndex;
        if (null == m_imgSet) return false;
        if (imgHandle < 0) return false;
        if ((imgHandleIndex = getImageIndexFromHandle(imgHandle)) < 0) return false;
        return m_imgSet[imgHandleIndex].persistable;
    }
    public bool setImageHandlePersistable(int imgHandle, bool persistable)
    {
        int imgHandleIndex;
        if (null == m_imgSet) return false;
        if (imgHandle < 0) return false;
        if ((imgHandleIndex = getImageIndexFromHandle(imgHandle)) < 0) return false;
        m_imgSet[imgHandleIndex].persistable = persistable;
        return true;
    }
    public bool resetAllImageHandlePersistable()
    {
        int i;
        if (null == m_imgSet) return false;
        for (i = 0; i < m_num; i++)
            m_imgSet[i].persistable = false;
        return true;
    }
    /// <summary>
    /// Unlike the icon version, images of dropped entries are disposed only when dispose is true;
    /// otherwise they stay alive for the caller. Survivors keep their order and handles.
    /// </summary>
    public bool deleteNonPersistableImages(bool dispose)
    {
        int i, j;
        PD_ImageEntry[] oldImgSet;
        int oldPersistableCount;
        if (null == m_imgSet) return false;
        oldPersistableCount = getPersistableCount();
        if (oldPersistableCount == m_num) return true;
        oldImgSet = m_imgSet;
        m_imgSet = new PD_ImageEntry[oldPersistableCount];
        if (null == m_imgSet) return false;
        for (i = 0, j = 0; i < m_num; i++)
        {
            if (!oldImgSet[i].persistable)
            {
                if (dispose && (null != oldImgSet[i].img))
                {
                    oldImgSet[i].img.Dispose();
                    oldImgSet[i].img = null;
                }
            }
            else
            {
                m_imgSet[j] = new PD_ImageEntry();
                if (null == m_imgSet[j])
                {
                    m_imgSet = oldImgSet;
                    return false;
                }
                m_imgSet[j].handle = oldImgSet[i].handle;
                m_imgSet[j].img = oldImgSet[i].img;
                m_imgSet[j].persistable = oldImgSet[i].persistable;
                j++;
            }
        }
        m_num = oldPersistableCount;
        return true;
    }
	/// <summary>
	/// Resolves the handle by reference only before deleting.
	/// </summary>
	public bool deleteImage(Image img, bool dispose) {
		int imgHandle;
		if (null == img) return false;
		if (null == m_imgSet) return false;
		if ((imgHandle = getImageHandle(img,false)) < 0) return false;
		return deleteImage(imgHandle, dispose);
	}
	/// <summary>
	/// The getImage check ensures at least one entry exists, so the shrunken array size is
	/// nonnegative; the removed entry's reference is cleared whether or not it is disposed.
	/// </summary>
	public bool deleteImage(int imgHandle, bool dispose) {
		int i, j;
		PD_ImageEntry[] oldImgSet;
		if (imgHandle < 0) return false;
		if (null == m_imgSet) return false;
		if (null == getImage(imgHandle)) return false;
		oldImgSet = m_imgSet;
		m_imgSet = new PD_ImageEntry[m_num - 1];
		if (null == m_imgSet) return false;
		for (i = 0, j = 0; i < m_num; i++) {
			if (imgHandle == oldImgSet[i].handle) {
				if (dispose && (null != oldImgSet[i].img))
					oldImgSet[i].img.Dispose();
				oldImgSet[i].img = null;
			}
			else {
				m_imgSet[j] = new PD_ImageEntry();
				if (null == m_imgSet[j]) {
					m_imgSet = oldImgSet;
					return false;
				}
				m_imgSet[j].handle = oldImgSet[i].handle;
				m_imgSet[j].img = oldImgSet[i].img;
				m_imgSet[j].persistable = oldImgSet[i].persistable;
				j++;
			}
		}
		m_num--;
		return true;
	}
	/// <summary>
	/// Empties the registry, disposing the images only when asked.
	/// </summary>
	public bool deleteAllImages(bool dispose) {
		int i;
		if (dispose) {
			for (i = 0; i < m_num; i++) {
				if (null != m_imgSet[i].img) {
					m_imgSet[i].img.Dispose();
					m_imgSet[i].img = null;
				}
			}
		}
		m_num = 0;
		m_imgSet = new PD_ImageEntry[0];
		return true;
	}
}

/// <summary>
/// Pairs an ImageList with the name it is stored under.
/// </summary>
class PD_ImageListEntry {
	public ImageList imgList = null;
	public string name = null;
	public PD_ImageListEntry()
	{
	}
};


/// <summary>
/// Registry of ImageList objects keyed by name instead of by handle, with no persistable flags;
/// names are compared with string.Compare, which is culture-sensitive and case-sensitive by
/// default.
/// </summary>
class PD_imageListDepositoryManager {
	private int m_num;
	private PD_ImageListEntry[] m_imgListSet;
    /// <summary>
    /// Returns true when any stored entry has a name that compares equal.
    /// </summary>
    private bool nameUsed(string name)
    {
        int i;
        for (i = 0; i < m_num; i++)
        {
            if (0 == string.Compare(name, m_imgListSet[i].name)) return true;
        }
        return false;
    }
	public PD_imageListDepositoryManager() {
		m_num = 0;
		m_imgListSet = new PD_ImageListEntry[0];
	}
	public int getNumImageLists() {
		return m_num;
	}
	/// <summary>
	/// Only name uniqueness is checked here, so the same ImageList object can be stored under two
	/// names.
	/// </summary>
	public bool addImageList(ImageList imgList, string name) {
		int i;
		PD_ImageListEntry[] oldImgListSet;
		if (null == imgList) return false;
		if (null == name) return false;
		if (null == m_imgListSet) return false;
		if (nameUsed(name)) return false;
		oldImgListSet = m_imgListSet;
		m_imgListSet = new PD_ImageListEntry[m_num + 1];
		if (null == m_imgListSet) return false;
		for (i = 0; i < m_num; i++) {
			m_imgListSet[i] = new PD_ImageListEntry();
			if (null == m_imgListSet[i]) {
				m_imgListSet = oldImgListSet;
				return false;
			}
			m_imgListSet[i].imgList = oldImgListSet[i].imgList;
			m_imgListSet[i].name = oldImgListSet[i].name;
		}
		m_imgListSet[m_num] = new PD_ImageListEntry();
		if (null == m_imgListSet[m_num]) {
			m_imgListSet = oldImgListSet;
			return false;
		}
		m_imgListSet[m_num].imgList = imgList;
		m_imgListSet[m_num].name = name;
		m_num++;
		return true;
	}
	/// <summary>
	/// Matches by reference only.
	/// </summary>
	public bool hasImageList(ImageList imgList) {
		int i;
		if (null == imgList) return false;
		if (null == m_imgListSet) return false;
		for (i = 0; i < m_num; i++) {
			if (imgList == m_imgListSet[i].imgList) return true;
		}
		return false;
	}
	/// <summary>
	/// Returns the list of the first entry whose name compares equal, or null.
	/// </summary>
	public ImageList getImageList(string name) {
		int i;
		if (null == name) return null;
		if (null == m_imgListSet) return null;
		for (i = 0; i < m_num; i++) {
			if (0 == string.Compare(name, m_imgListSet[i].name)) return m_imgListSet[i].imgList;
		}
		return null;
	}
    public string getImageListNameFromIndex(int index)
    {
        if (index >= 0 && index < m_num)
        {
            if (null == m_imgListSet) return null;
            return m_imgListSet[index].name;
        }
        return null;
    }
	/// <summary>
	/// Renames the first entry that holds this exact ImageList object.
	/// </summary>
	public bool setImageListName(ImageList imgList, string name) {
		int i;
		if (null == imgList) return false;
		if (null == name) return false;
		if (null == m_imgListSet) return false;
		for (i = 0; i < m_num; i++) {
			if (imgList == m_imgListSet[i].imgList) {
				m_imgListSet[i].name = name;
				return true;
			}
		}
		return false;
	}
	/// <summary>
	/// Replaces the list stored under an existing name and never adds a new entry; the old list's
	/// images are cleared and the list disposed first, so it must not be used afterward.
	/// </summary>
	public bool setImageList(string name, ImageList imgList) {
		int i;
		if (null == imgList) return false;
		if (null == name) return false;
		if (null == m_imgListSet) return false;
		for (i = 0; i < m_num; i++) {
			if (0 == string.Compare(name, m_imgListSet[i].name)) {
				if (null != m_imgListSet[i].imgList) {
					m_imgListSet[i].imgList.Images.Clear();
					m_imgListSet[i].imgList.Dispose();
				}
				m_imgListSet[i].imgList = imgList;
				return true;
			}
		}
		return false;
	}
	public bool deleteImageList(string name, bool dispose) {
		ImageList imgList;
		if (null == name) return false;
		if (null == m_imgListSet) return false;
		if (null == (imgList = getImageList(name))) return false;
		return deleteImageList(imgList, dispose);
	}
	/// <summary>
	/// The found flag removes only the first entry holding the list; if the same object were stored
	/// twice, skipping both would leave a null slot at the end of the array sized m_num - 1.
	/// </summary>
	public bool deleteImageList(ImageList imgList, bool dispose) {
		int i, j;
		bool found = false;
		PD_ImageListEntry[] oldImgListSet;
		if (null == m_imgListSet) return false;
		if (!hasImageList(imgList)) return false;
		oldImgListSet = m_imgListSet;
		m_imgListSet = new PD_ImageListEntry[m_num - 1];
		if (null == m_imgListSet) return false;
		for (i = 0, j = 0; i < m_num; i++) {
			if (!found && imgList == oldImgListSet[i].imgList) {
				found = true;
				// Without dispose, the removed list is left untouched for the caller to keep or
				// release.
				if (dispose) {
					oldImgListSet[i].imgList.Images.Clear();
					oldImgListSet[i].imgList.Dispose();
					oldImgListSet[i].imgList = null;
				}
			}
			else {
				m_imgListSet[j] = new PD_ImageListEntry();
				if (null == m_imgListSet[j]) {
					m_imgListSet = oldImgListSet;
					return false;
				}
				m_imgListSet[j].imgList = oldImgListSet[i].imgList;
				m_imgListSet[j].name = oldImgListSet[i].name;
				j++;
			}
		}
		m_num--;
		return true;
	}
	/// <summary>
	/// Clears and disposes each stored list when asked, then empties the registry and returns true.
	/// </summary>
	public bool deleteAllImageLists(bool dispose) {
		int i;
		if (dispose) {
			for (i = 0; i < m_num; i++) {
				if (null != m_imgListSet[i].imgList) {
					m_imgListSet[i].imgList.Images.Clear();
					m_imgListSet[i].imgList.Dispose();
					m_imgListSet[i].imgList = null;
				}
			}
		}
		m_num = 0;
		m_imgListSet = new PD_ImageListEntry[0];
		return true;
	}
}
