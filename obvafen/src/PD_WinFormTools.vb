''' <summary>
''' Shared helper routines for a Windows Forms program, with no fields or state between calls. They
''' cover whitespace-only string tests, lookups in the leading part of an array, matching a whole
''' option inside a space- or bar-separated filter string, brightening or darkening a color, and
''' checking that a path holds a readable image or icon. They can also load an image without keeping
''' its file open and show an image in a modal window. The image and icon checks build on
''' stringEmpty, and both can show a message box when a check fails.
''' </summary>
Public Class PD_WinFormTools

    Public Shared Function min(ByVal a As Integer, ByVal b As Integer) As Integer
        If (a < b) Then min = a Else min = b
    End Function

    Public Shared Function max(ByVal a As Integer, ByVal b As Integer) As Integer
        If (a > b) Then max = a Else max = b
    End Function

    ''' <summary>
    ''' Only spaces and tabs count as blank, so " \t " gives True but " a" gives False; Nothing and
    ''' "" also give True.
    ''' </summary>
    Public Shared Function stringEmpty(ByVal str As String) As Boolean
        If IsNothing(str) Then
            stringEmpty = True : Exit Function
        End If
        Dim len As Integer = str.Length
        If (len = 0) Then
            stringEmpty = True : Exit Function
        End If
        Dim i As Integer
        For i = 0 To len - 1
            If ((str(i) <> " ") And (str(i) <> vbTab)) Then
                stringEmpty = False : Exit Function
            End If
        Next i
        stringEmpty = True
    End Function

    Public Shared Function findStrArrIndex(ByVal strArr() As String, ByVal numStrs As Integer, ByVal item As String) As Integer
        If (IsNothing(strArr)) Then
            Return -1
        End If

        Dim i As Integer
        ' Only the first numStrs entries are searched, so numStrs must not exceed the array length
        ' or indexing throws; -1 means not found.
        For i = 0 To numStrs - 1
            If (strArr(i) = item) Then
                findStrArrIndex = i
                Exit Function
            End If
        Next i
        findStrArrIndex = -1
    End Function
    Public Shared Function countSpaces(ByVal str As String) As Integer
        countSpaces = 0
        ' str must not be Nothing, and only the space character is counted, not tabs.
        Dim i As Integer, j As Integer = str.Length
        For i = 0 To j - 1
            If (str(i) = " ") Then countSpaces = countSpaces + 1
        Next i
    End Function
    Public Shared Sub getCollection(ByVal str As String, ByRef list() As String)
        list = Nothing
        If IsNothing(str) Then Return
        Dim i As Integer, tmpList() As String
        ' The count returned by splitString sets how many entries are copied from tmpList; list
        ' stays Nothing when str is Nothing.
        Dim numItems As Integer = PD_NetLayer.NetLayer.splitString(str, tmpList)
        ReDim list(numItems)
        For i = 0 To numItems - 1
            list(i) = tmpList(i)
        Next i
    End Sub

    Public Shared Function multiplyColor(ByVal col As System.Drawing.Color, ByVal f As Single) As System.Drawing.Color
        ' Each channel is scaled and capped at 255, and alpha is forced to 255. For example, R=200
        ' with f=1.5 gives 300, which is capped to 255. A negative f would give a value below 0,
        ' which FromArgb rejects.
        Dim r As Single = col.R, g As Single = col.G, b As Single = col.B
        r = r * f
        If (r > 255) Then r = 255
        g = g * f
        If (g > 255) Then g = 255
        b = b * f
        If (b > 255) Then b = 255
        Return System.Drawing.Color.FromArgb(255, CInt(r), CInt(g), CInt(b))
    End Function

    Public Shared Function hasFilterOption(ByVal filterType As String, ByVal opt As String) As Boolean
        If (stringEmpty(filterType) Or stringEmpty(opt)) Then Return False
        If (opt = filterType) Then Return True
        Dim indx, optLength, f As Integer, leftCondition, rightCondition As Boolean, flag As Boolean, str As String
        ' f=1 skips the delimiter that leads each bracketed pattern, so indx ends on the first
        ' character of opt; only the bare fallback search sets f=0.
        f = 1
        str = " " & opt & " "
        indx = filterType.IndexOf(str)
        If (indx < 0) Then
            str = " " & opt & "|"
            indx = filterType.IndexOf(str)
            If (indx < 0) Then
                str = "|" & opt & " "
                indx = filterType.IndexOf(str)
                If (indx < 0) Then
                    str = "|" & opt & "|"
                    indx = filterType.IndexOf(str)
                    If (indx < 0) Then
                        indx = filterType.IndexOf(opt)
                        If (indx < 0) Then Return False
                        f = 0
                    End If
                End If
            End If
        End If
        ' The boundary checks still run on the bare match. With filterType "bcx" and opt "bc",
        ' indx=0 passes the left check, but the next char 'x' fails, giving False. Only the first
        ' bare occurrence is tested.
        indx = indx + f
        If (indx = 0) Then
            flag = True
        Else
            str = filterType.Substring(indx - 1, 1)
            leftCondition = ((str = "|") Or (str = " "))
            If (leftCondition) Then
                flag = True
            Else
                flag = False
            End If
        End If
        If (flag = False) Then Return False
        optLength = opt.Length
        ' Reaching the end of the string counts as a valid right edge. For example, filterType
        ' "a|bc d" with opt "bc" matches "|bc " at 1, so indx=2; the left char is '|' and the char
        ' at 4 is ' ', giving True.
        If (indx + optLength >= filterType.Length) Then
            flag = True
        Else
            str = filterType.Substring(indx + optLength, 1)
            rightCondition = ((str = "|") Or (str = " "))
            If (rightCondition) Then
                flag = True
            Else
                flag = False
            End If
        End If
        If (flag = False) Then Return False
        Return True
    End Function
    Public Shared Function isValidImageFile(ByVal imagePath As String, ByVal reportError As Boolean) As Boolean
        If (stringEmpty(imagePath)) Then Return False

        ' When reportError is False, failures return False silently, with no message box.
        If (Not System.IO.File.Exists(imagePath)) Then
            If (reportError) Then System.Windows.Forms.MessageBox.Show("<" & imagePath & "> does not exist", "Error message")
            isValidImageFile = False : Return False
        End If
        isValidImageFile = True
        Dim img As System.Drawing.Image
        Try
            ' Decoding the whole file proves it is a readable image, and Dispose releases the lock
            ' that FromFile holds on the file.
            img = System.Drawing.Image.FromFile(imagePath)
            img.Dispose()
        Catch e As System.Exception
            If (reportError) Then System.Windows.Forms.MessageBox.Show("<" & imagePath & "> is not a valid image file", "Error message")
            isValidImageFile = False : Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the image from the file's bytes in memory, so the file is not held open while the image is in use.
    ''' </summary>
    Public Shared Function imageFromFile(ByVal imagePath As String) As System.Drawing.Image
        ' A missing or undecodable file raises an exception here rather than returning Nothing.
        Return System.Drawing.Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(imagePath)))
    End Function

    Public Shared Function isValidIconFile(ByVal iconPath As String, ByVal reportError As Boolean) As Boolean
        If (stringEmpty(iconPath)) Then Return False

        If (Not System.IO.File.Exists(iconPath)) Then
            If (reportError) Then System.Windows.Forms.MessageBox.Show("<" & iconPath & "> does not exist", "Error message")
            isValidIconFile = False : Return False
        End If
        isValidIconFile = True
        Dim ic As System.Drawing.Icon
        Try
            ' Constructing the Icon is the validity test, and it is disposed right away so the
            ' file is not kept open.
            ic = New System.Drawing.Icon(iconPath)
            ic.Dispose()
        Catch e As System.Exception
            If (reportError) Then System.Windows.Forms.MessageBox.Show("<" & iconPath & "> is not a valid icon file", "Error message")
            isValidIconFile = False : Return False
        End Try
    End Function

    Public Shared Sub displayImage(ByVal img As System.Drawing.Image)
        If IsNothing(img) Then Return
        Dim frm As New System.Windows.Forms.Form()
        If IsNothing(frm) Then Return
        Dim label As New System.Windows.Forms.Label()
        If IsNothing(label) Then Return
        Dim w As Integer = img.Width, h As Integer = img.Height
        ' The window is at least 100x100 so tiny images still give a usable window, while the
        ' title shows the image's real size.
        If w < 100 Then w = 100
        If h < 100 Then h = 100
        frm.Size = New Size(w, h)
        frm.StartPosition = FormStartPosition.CenterScreen
        frm.SizeGripStyle = SizeGripStyle.Hide
        frm.FormBorderStyle = FormBorderStyle.SizableToolWindow
        frm.Text = img.Width.ToString() & "x" & img.Height.ToString()

        ' The label fills the client area plus 10 pixels of height and shows the image in it.
        label.Size = New Size(frm.ClientSize.Width, frm.ClientSize.Height + 10)
        label.Image = img

        frm.Controls.Add(label)
        ' ShowDialog blocks until the user closes the window, so it is safe to Dispose the form
        ' right after.
        frm.ShowDialog()
        frm.Dispose()
    End Sub
End Class
