''' <summary>
''' Shared image and icon comparisons: two images are equal when they have the same size and the
''' same pixels, whatever objects hold them.
''' </summary>
Public Class PD_WinTools

	Public Shared Function imagesEqual(ByVal img1 As Image, ByVal img2 As Image) As Boolean
		If (IsNothing(img1) Or IsNothing(img2)) Then Return (False)
		If (Not img1.Size.Equals(img2.Size)) Then Return (False)
		Dim b1 As New Bitmap(img1)
		Dim b2 As New Bitmap(img2)
		Dim x, y As Integer
		For y = 0 To b1.Height - 1
			For x = 0 To b1.Width - 1
				If (b1.GetPixel(x, y).ToArgb() <> b2.GetPixel(x, y).ToArgb()) Then Return (False)
			Next
		Next
		Return (True)
	End Function

	Public Shared Function iconsEqual(ByVal ic1 As Icon, ByVal ic2 As Icon) As Boolean
		If (IsNothing(ic1) Or IsNothing(ic2)) Then Return (False)
		Return (imagesEqual(ic1.ToBitmap(), ic2.ToBitmap()))
	End Function

	''' <summary>
	''' True for the icon a new form is given when none is set.
	''' </summary>
	Public Shared Function iconIsDefault(ByVal ic As Icon) As Boolean
		Dim f As New Form
		Return (iconsEqual(ic, f.Icon))
	End Function
End Class
