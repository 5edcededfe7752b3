Public Class PD_CompBasePropEditor

    ' constructor
    Public Sub New()

        ' this call is required by the windows form designer
        Me.InitializeComponent()

        ' add any initialization after the InitializeComponent() call
    End Sub

#Region " custom methods "

    ' methods that VB will override in the PD component property page
    Protected Overridable Sub propertyValueChanged(ByVal row As Integer, ByVal propName As String, ByVal propValue As String)
        ' empty base implementation
    End Sub

#End Region

End Class
