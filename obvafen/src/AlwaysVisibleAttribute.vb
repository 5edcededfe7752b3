''' <summary>
''' Data-free marker attribute, placed on the browsable properties of the web-browser edit wrapper.
''' </summary>
Public Class AlwaysVisibleAttribute
	Inherits Attribute
	Public Sub New()
		MyBase.New()
	End Sub
End Class
