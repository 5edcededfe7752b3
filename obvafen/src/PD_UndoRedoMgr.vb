' The last argument of PD_WinForm.addEditPropCommand is the number of properties the edit
' records. The managers name those counts with these enums: one property for a plain edit, two
' (PosX, PosY) for a move, five (Dock, PosX, PosY, SizeX, SizeY) for a dock change.

Public Enum PD_WinContAction
	CNT_EDITPROP = 1
	CNT_REPOS = 2
	CNT_DOCK = 5
End Enum

Public Enum PD_PropertyEditCommand
	ValueChange = 1
	XYChange = 2
	MultiValueChange = 5
End Enum

Public Class PD_UndoRedoMgr
	Public Enum UrEditCmd
		EDIT_COSMETIC_CHNG = 1
		EDIT_POSITION_CHNG = 2
		EDIT_RESIZE_COSM_CHNG = 5
	End Enum
End Class
