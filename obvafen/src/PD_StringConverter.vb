Imports System.ComponentModel

''' <summary>
''' Property-grid converter that offers the names in m_strItems as the choices for a string
''' property. The managers' wrappers fill m_strItems before the grid shows them.
''' </summary>
Public Class PD_StringConverter
	Inherits StringConverter

	Public Shared m_strItems() As String

	Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
		Return (True)
	End Function

	Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
		Return (True)
	End Function

	Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
		If (IsNothing(m_strItems)) Then Return (New StandardValuesCollection(New String() {}))
		Return (New StandardValuesCollection(m_strItems))
	End Function
End Class
