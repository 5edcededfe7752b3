''' <summary>
''' Shared image and icon comparisons: two images are equal when they have the same size and the
''' same pixels, whatever objects hold them.
''' </summary>
Public Class PD_WinTools

	Public Shared Function imagesEqual(ByVal img1 As Image, ByVal img2 As Image) As Boolean
		If (IsNothing(img1) Or IsNothing(img2)) Then Return (False)
		If (Not img1.Size.Equals(img2.Size)) Then Return (False)
		Using b1 As New Bitmap(img1), b2 As New Bitmap(img2)
			Dim x, y As Integer
			For y = 0 To b1.Height - 1
				For x = 0 To b1.Width - 1
					If (b1.GetPixel(x, y).ToArgb() <> b2.GetPixel(x, y).ToArgb()) Then Return (False)
				Next
			Next
		End Using
		Return (True)
	End Function

	Public Shared Function iconsEqual(ByVal ic1 As Icon, ByVal ic2 As Icon) As Boolean
		If (IsNothing(ic1) Or IsNothing(ic2)) Then Return (False)
		Using b1 As Bitmap = ic1.ToBitmap(), b2 As Bitmap = ic2.ToBitmap()
			Return (imagesEqual(b1, b2))
		End Using
	End Function

	''' <summary>
	''' True for the icon a new form is given when none is set.
	''' </summary>
	Public Shared Function iconIsDefault(ByVal ic As Icon) As Boolean
		Using f As New Form
			Return (iconsEqual(ic, f.Icon))
		End Using
	End Function
End Class
