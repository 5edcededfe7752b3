using System.Runtime.InteropServices;

// Native structs of the engine that this part passes by pointer. Empty where the code only passes
// them on; named fields only where the code reads them, with the types those uses need.
internal struct PD_Memory { }
internal struct PD_Persistable { }
internal struct PD_String { }
internal struct PD_StringW { }
internal struct PD_Var { }
internal struct PD_VarArr { }
internal struct PD_WForm { }
internal struct PD_WFormCmdWidgetDesc { }
internal struct PD_WidgetDesc { }
internal struct PD_WinUIProperty { }

// The string comes first: Module casts an entry to PD_StringW*.
internal struct VP_CTX_MENU_ENTRY_DESC { public PD_StringW _string; public byte enabled2; }

// The vector inside the containers below, of which only the count is read.
internal struct m_vector_t { public int count; }
internal struct aa { public byte isLoaded; public byte isDefault; public m_vector_t m_vector; }
internal struct ag { public byte isLoaded; public byte isDefault; public m_vector_t m_vector; }
internal struct am { public byte isLoaded; public byte isDefault; public m_vector_t m_vector; }
internal struct at { public byte isLoaded; public byte isDefault; public m_vector_t m_vector; }
internal struct az { public byte isLoaded; public byte isDefault; public m_vector_t m_vector; }
internal struct bb { public byte isLoaded; public byte isDefault; public m_vector_t m_vector; }

internal struct bc { public int screens_cnt; }
internal struct bd { public int screens_cnt; }

// The union U: w reads it as page, the others as _index.
[StructLayout(LayoutKind.Explicit)]
internal struct U_t { [FieldOffset(0)] public int page; [FieldOffset(0)] public int _index; }
internal struct w { public byte isSet; public U_t U; public int type; public byte isEmpty; }
internal struct ae { public byte isSet; public U_t U; public int type; public byte isEmpty; }
internal struct ak { public byte isSet; public U_t U; public int type; public byte isEmpty; }
internal struct aq { public byte isSet; public U_t U; public int type; public byte isEmpty; }
internal struct ax { public byte isSet; public U_t U; public int type; public byte isEmpty; }
internal struct bf { public byte isSet; public U_t U; public int type; public byte isEmpty; }

internal unsafe struct v { public int type; public PD_Var* elem; public int index; }
internal unsafe struct ad { public int type; public PD_StringW* _string; public int index; }
internal unsafe struct aj { public int type; public PD_WinUIProperty* prop; public int index; }
internal unsafe struct ap { public int type; public PD_WFormCmdWidgetDesc* desc; public int index; }
internal unsafe struct aw { public int type; public PD_WidgetDesc* desc; public int index; }
internal unsafe struct be { public int type; public VP_CTX_MENU_ENTRY_DESC* ctx_menu_entry_desc; public int index; }
