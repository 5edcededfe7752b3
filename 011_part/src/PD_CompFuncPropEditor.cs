/*
 * Stores a raw pointer to a PD_CompFunc, which stays null until setComponent assigns one.
 */
using System.Windows.Forms;

unsafe class PD_CompFuncPropEditor : obvafen.PD_CompPropEditor
{
    PD_CompFunc* m_comp;

    public PD_CompFuncPropEditor()
    {
        m_comp = null;
    }

    public void setComponent(PD_CompFunc* comp)
    {
        m_comp = comp;
    }

}
