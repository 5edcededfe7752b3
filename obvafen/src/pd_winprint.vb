' Renders a Windows Forms form and its visible child controls onto a Graphics, such as a printer
' page's, by redrawing each supported control type with GDI+ calls and ControlPaint. printControls
' is the entry point: with no widget it paints the form's client background, then walks the
' control tree depth first, visiting children from the last index to the first, and hands each
' control to printControl, which picks a type-specific routine by type name. The print routines
' convert the control's position to form client coordinates through widgetPointToFormPoint and
' clip through intersectParentRect before drawing, and those that set a clip reset it when they
' finish. printPageInHundredths is a separate PrintPage handler that adjusts page units on Mono
' before any drawing. With Option Strict Off the code assigns a Control to its concrete type and
' Double or Single results to Integer without casts, and those conversions round to the nearest
' integer, halves to even.
Option Strict Off
Option Explicit On 

''' <summary>
''' All members are Shared and the class keeps no state between calls; each routine draws straight
''' onto the Graphics it is given, and later drawing covers earlier drawing.
''' </summary>
Public Class PD_WinPrint
    ''' <summary>
    ''' Records a tree node that has children while its row is drawn, so its expand box can be
    ''' painted after the connecting lines: x and y are the box centre, and expanded chooses a minus
    ''' sign over a plus.
    ''' </summary>
    Private Structure TREEVIEW_NODE
        Dim x As Integer
        Dim y As Integer
        Dim expanded As Boolean
    End Structure

    Private Declare Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Long

    ''' <summary>
    ''' Maps a point in widget's client coordinates to form's client coordinates by going through
    ''' screen coordinates, so any nesting depth and any borders in between are included. Callers
    ''' pass a control's Parent with the control's Left and Top, which are measured in the parent's
    ''' client area; a button at (5, 5) inside a panel whose client area starts at form point (10,
    ''' 20) comes out at (15, 25).
    ''' </summary>
    Private Shared Sub widgetPointToFormPoint(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal widgetX As Integer, ByVal widgetY As Integer, ByRef formX As Integer, ByRef formY As Integer)
        ' The outputs start as the input point, so a control with no parent, or a missing form,
        ' keeps its raw Left and Top.
        formX = widgetX
        formY = widgetY

        If (IsNothing(form)) Then Return
        If (IsNothing(widget)) Then Return

        Dim p As Point = widget.PointToScreen(New Point(widgetX, widgetY))
        p = form.PointToClient(p)
        formX = p.X
        formY = p.Y
    End Sub

    ''' <summary>
    ''' Returns a rectangle with the same position and size as widgetRect; the print routines hand
    ''' the result to SetClip, so each clip is exactly the rectangle the caller computed.
    ''' </summary>
    Private Shared Function intersectParentRect(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal widgetRect As Rectangle) As Rectangle
        Dim formRect As Rectangle = New Rectangle(widgetRect.Left, widgetRect.Top, widgetRect.Width, widgetRect.Height)
        Return formRect
    End Function

    ''' <summary>
    ''' Finds the top-left point at which text of measured size w by h sits inside r for one of the
    ''' nine ContentAlignment values. Results are stored as Integer, so halves are rounded: with
    ''' r.Left 10, r.Width 100 and w 30, MiddleCenter gives x = 10 + 50 - 15 = 45. Any other
    ''' alignment value yields (0, 0).
    ''' </summary>
    Private Shared Sub getPrintTextPos(ByVal align As System.Drawing.ContentAlignment, ByVal r As System.Drawing.Rectangle, ByVal w As Single, ByVal h As Single, ByRef x As Integer, ByRef y As Integer)
        If (align = System.Drawing.ContentAlignment.BottomCenter) Then
            ' Centring subtracts half the text width from the middle of r, so text wider than r
            ' gets an x left of r.Left; the right and bottom cases likewise go before r's start
            ' when the text is larger than r.
            x = r.Left + (r.Width / 2) - (w / 2)
            y = r.Bottom - h
        ElseIf (align = System.Drawing.ContentAlignment.BottomLeft) Then
            x = r.Left
            y = r.Bottom - h
        ElseIf (align = System.Drawing.ContentAlignment.BottomRight) Then
            x = r.Right - w
            y = r.Bottom - h
        ElseIf (align = System.Drawing.ContentAlignment.MiddleCenter) Then
            x = r.Left + (r.Width / 2) - (w / 2)
            y = r.Top + (r.Height / 2) - (h / 2)
        ElseIf (align = System.Drawing.ContentAlignment.MiddleLeft) Then
            x = r.Left
            y = r.Top + (r.Height / 2) - (h / 2)
        ElseIf (align = System.Drawing.ContentAlignment.MiddleRight) Then
            x = r.Right - w
            y = r.Top + (r.Height / 2) - (h / 2)
        ElseIf (align = System.Drawing.ContentAlignment.TopCenter) Then
            x = r.Left + (r.Width / 2) - (w / 2)
            y = r.Top
        ElseIf (align = System.Drawing.ContentAlignment.TopLeft) Then
            x = r.Left
            y = r.Top
        ElseIf (align = System.Drawing.ContentAlignment.TopRight) Then
            x = r.Right - w
            y = r.Top
        Else
            x = 0
            y = 0
        End If
    End Sub

    ''' <summary>
    ''' Draws img at its own pixel size, positioned inside destRect by align in the same way
    ''' getPrintTextPos places text. The image is never scaled, so a larger image overflows destRect
    ''' unless the caller has set a clip; an alignment outside the nine values draws nothing.
    ''' </summary>
    Private Shared Sub drawImage(ByVal g As System.Drawing.Graphics, ByVal destRect As Rectangle, ByVal img As System.Drawing.Image, ByVal align As System.Drawing.ContentAlignment)
        If (IsNothing(g)) Then Return
        If (IsNothing(img)) Then Return

        ' The source rectangle below uses these same numbers, so DrawImage copies the whole image
        ' one to one.
        Dim w As Integer = img.Width
        Dim h As Integer = img.Height

        Dim r As Rectangle
        If (align = System.Drawing.ContentAlignment.BottomCenter) Then
            ' The Double offset is rounded when the Rectangle is built, halves to even: with
            ' destRect.Width 50 and w 31 the offset is 9.5, so Left 0 gives 9.5, stored as 10, and
            ' Left 1 gives 10.5, also stored as 10.
            r = New Rectangle(destRect.Left + ((destRect.Width - w) / 2), destRect.Top + (destRect.Height - h), w, h)
        ElseIf (align = System.Drawing.ContentAlignment.BottomLeft) Then
            r = New Rectangle(destRect.Left, destRect.Top + (destRect.Height - h), w, h)
        ElseIf (align = System.Drawing.ContentAlignment.BottomRight) Then
            r = New Rectangle(destRect.Right - w, destRect.Top + (destRect.Height - h), w, h)
        ElseIf (align = System.Drawing.ContentAlignment.MiddleCenter) Then
            r = New Rectangle(destRect.Left + ((destRect.Width - w) / 2), destRect.Top + ((destRect.Height - h) / 2), w, h)
        ElseIf (align = System.Drawing.ContentAlignment.MiddleLeft) Then
            r = New Rectangle(destRect.Left, destRect.Top + ((destRect.Height - h) / 2), w, h)
        ElseIf (align = System.Drawing.ContentAlignment.MiddleRight) Then
            r = New Rectangle(destRect.Right - w, destRect.Top + ((destRect.Height - h) / 2), w, h)
        ElseIf (align = System.Drawing.ContentAlignment.TopCenter) Then
            r = New Rectangle(destRect.Left + ((destRect.Width - w) / 2), destRect.Top, w, h)
        ElseIf (align = System.Drawing.ContentAlignment.TopLeft) Then
            r = New Rectangle(destRect.Left, destRect.Top, w, h)
        ElseIf (align = System.Drawing.ContentAlignment.TopRight) Then
            r = New Rectangle(destRect.Right - w, destRect.Top, w, h)
        Else
            Exit Sub
        End If

        ' GraphicsUnit.Pixel ties the source rectangle to image pixels whatever PageUnit the
        ' Graphics is using.
        g.DrawImage(img, r, New Rectangle(0, 0, w, h), GraphicsUnit.Pixel)
    End Sub

    ''' <summary>
    ''' Draws one line of a TextBox's text at the vertical position y the caller chose, placing it
    ''' horizontally by TextAlign: 2 px in from the left edge, centred on the measured width, or
    ''' flush with the right edge. The box's form position is recomputed on every call from its
    ''' Parent, so callers only track y.
    ''' </summary>
    Private Shared Sub drawTextBoxString(ByVal g As System.Drawing.Graphics, ByVal form As System.Windows.Forms.Form, ByVal c As System.Windows.Forms.TextBox, ByVal str As String, ByVal y As Integer)
        If (IsNothing(c)) Then Return
        If (IsNothing(g)) Then Return

        Dim x, w As Integer
        ' The second output holds the box's top edge in form coordinates; only the horizontal
        ' edges of r are used below.
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, x, w)

        Dim widgetRect As Rectangle = New Rectangle(x, w, c.Width, c.Height)
        Dim r As Rectangle = widgetRect

        ' Any TextAlign other than Left and Center, that is Right, lands in the final branch.
        If (c.TextAlign = System.Windows.Forms.HorizontalAlignment.Left) Then
            g.DrawString(str, c.Font, New System.Drawing.SolidBrush(c.ForeColor), r.Left + 2, y, New System.Drawing.StringFormat())
        ElseIf (c.TextAlign = System.Windows.Forms.HorizontalAlignment.Center) Then
            Dim strSize As SizeF = g.MeasureString(str, c.Font)
            Dim strWidth As Single = strSize.Width
            g.DrawString(str, c.Font, New System.Drawing.SolidBrush(c.ForeColor), r.Left + (r.Width - strWidth) / 2, y, New System.Drawing.StringFormat())
        Else
            Dim strSize As SizeF = g.MeasureString(str, c.Font)
            Dim strWidth As Single = strSize.Width
            g.DrawString(str, c.Font, New System.Drawing.SolidBrush(c.ForeColor), r.Right - strWidth, y, New System.Drawing.StringFormat())
        End If
    End Sub

    ''' <summary>
    ''' Finds how much of str fits on one line of TextBox c, for word wrapping. It grows a prefix
    ''' one character at a time, taking its measured width in the control's font plus the value
    ''' PD_WinFormTools.countSpaces returns for it, and stops once the prefix would reach 10 px
    ''' short of the right edge, counting from 2 px inside the left edge. dispStr receives the part
    ''' to draw and nextStrPos the index in str where the next line starts; they stay vbNullString
    ''' and -1 when c or g is Nothing.
    ''' </summary>
    Private Shared Sub getDispTextBoxStr(ByVal g As System.Drawing.Graphics, ByVal form As System.Windows.Forms.Form, ByVal str As String, ByVal c As System.Windows.Forms.TextBox, ByRef dispStr As String, ByRef nextStrPos As Integer)
        dispStr = vbNullString
        nextStrPos = -1

        If (IsNothing(c)) Then Return
        If (IsNothing(g)) Then Return

        Dim x, y As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, x, y)

        Dim widgetRect As Rectangle = New Rectangle(x, y, c.Width, c.Height)
        Dim r As Rectangle = widgetRect

        ' str needs at least one character, since the first pass reads Substring(0, 1);
        ' printTextBox only passes lines that failed its fit test, or the non-empty remainder of
        ' one, so that holds for its calls.
        Dim len As Integer = str.Length
        Dim i As Integer = 0

        Dim posStr As String
        Dim posStrLen As Single
        Dim spacePos As Integer

        ' curX stays fixed at 2 px inside the left edge; only the prefix width changes from pass
        ' to pass.
        Dim curX As Integer = r.Left + 2
        Dim done As Boolean = False
        While Not (done)
            posStr = str.Substring(0, i + 1)

            Dim posStrSize As SizeF = g.MeasureString(posStr, c.Font)
            posStrLen = posStrSize.Width + PD_WinFormTools.countSpaces(posStr)

            ' The fit test is the same one printTextBox applies before deciding to wrap, so a line
            ' judged too long there is cut here.
            If (curX + posStrLen < (r.Right - 10)) Then
                ' The whole string fits: i ends on its last character, so dispStr is all of str
                ' and nextStrPos equals str.Length, which tells the caller that wrapping is done.
                If (i + 1 = len) Then
                    done = True
                Else
                    i = i + 1
                End If
            Else
                ' The prefix overflowed, so the cut moves back to the last space in it; the space
                ' stays on this line and the next line starts with the following word. For 'hello
                ' big world' overflowing at the 'w', i becomes 9, the line is 'hello big ' and
                ' nextStrPos 10 leaves 'world'. With no space the cut stays after the character
                ' that overflowed.
                spacePos = posStr.LastIndexOf(" ")
                If (spacePos >= 0) Then
                    i = spacePos
                End If
                done = True
            End If
        End While

        dispStr = str.Substring(0, i + 1)
        nextStrPos = i + 1
    End Sub

    ''' <summary>
    ''' Converts a Forms.Day value to the Sunday-based numbering of DateTime.DayOfWeek, Sunday 0
    ''' through Saturday 6, so it can be subtracted from a date's DayOfWeek. Day.Default counts as
    ''' Sunday, and Saturday, like any value not listed, falls through to 6.
    ''' </summary>
    Private Shared Function getDayIndex(ByVal d As System.Windows.Forms.Day) As Integer
        If (d = System.Windows.Forms.Day.Default) Then
            Return 0
        ElseIf (d = System.Windows.Forms.Day.Sunday) Then
            Return 0
        ElseIf (d = System.Windows.Forms.Day.Monday) Then
            Return 1
        ElseIf (d = System.Windows.Forms.Day.Tuesday) Then
            Return 2
        ElseIf (d = System.Windows.Forms.Day.Wednesday) Then
            Return 3
        ElseIf (d = System.Windows.Forms.Day.Thursday) Then
            Return 4
        ElseIf (d = System.Windows.Forms.Day.Friday) Then
            Return 5
        End If

        Return 6
    End Function

    ''' <summary>
    ''' Returns the three-letter name shown in grid column dayIndex of calendar m, honouring the
    ''' control's FirstDayOfWeek. dayIndex is clamped to 0..6, shifted by the first day's
    ''' Sunday-based number and wrapped once: with FirstDayOfWeek Monday, column 0 gives 'Mon' and
    ''' column 6 gives 1 + 6 = 7, wrapped to 0, 'Sun'. Returns Nothing when m is Nothing.
    ''' </summary>
    Private Shared Function getDayString(ByVal m As System.Windows.Forms.MonthCalendar, ByVal dayIndex As Integer) As String
        If (IsNothing(m)) Then Return Nothing

        If (dayIndex < 0) Then
            dayIndex = 0
        ElseIf (dayIndex > 6) Then
            dayIndex = 6
        End If

        Dim firstDay As Integer
        Select Case m.FirstDayOfWeek 'Get the value of the starting day of week from the control.
            Case System.Windows.Forms.Day.Default : firstDay = 0
            Case System.Windows.Forms.Day.Sunday : firstDay = 0
            Case System.Windows.Forms.Day.Monday : firstDay = 1
            Case System.Windows.Forms.Day.Tuesday : firstDay = 2
            Case System.Windows.Forms.Day.Wednesday : firstDay = 3
            Case System.Windows.Forms.Day.Thursday : firstDay = 4
            Case System.Windows.Forms.Day.Friday : firstDay = 5
            Case System.Windows.Forms.Day.Saturday : firstDay = 6
        End Select

        dayIndex = firstDay + dayIndex
        ' Both terms are at most 6, so their sum is at most 12 and a single subtraction of 7
        ' brings it back into 0..6.
        If (dayIndex > 6) Then dayIndex = dayIndex - 7

        If (dayIndex = 0) Then
            Return "Sun"
        ElseIf (dayIndex = 1) Then
            Return "Mon"
        ElseIf (dayIndex = 2) Then
            Return "Tue"
        ElseIf (dayIndex = 3) Then
            Return "Wed"
        ElseIf (dayIndex = 4) Then
            Return "Thu"
        ElseIf (dayIndex = 5) Then
            Return "Fri"
        End If

        Return "Sat"
    End Function

    ''' <summary>
    ''' Maps a 0-based month number to its English name, 0 being January; any value outside 0..10,
    ''' negatives and 12 included, gives December.
    ''' </summary>
    Private Shared Function getMonth(ByVal monthIndex As Integer) As String
        If (monthIndex = 0) Then
            Return "January"
        ElseIf (monthIndex = 1) Then
            Return "February"
        ElseIf (monthIndex = 2) Then
            Return "March"
        ElseIf (monthIndex = 3) Then
            Return "April"
        ElseIf (monthIndex = 4) Then
            Return "May"
        ElseIf (monthIndex = 5) Then
            Return "June"
        ElseIf (monthIndex = 6) Then
            Return "July"
        ElseIf (monthIndex = 7) Then
            Return "August"
        ElseIf (monthIndex = 8) Then
            Return "September"
        ElseIf (monthIndex = 9) Then
            Return "October"
        ElseIf (monthIndex = 10) Then
            Return "November"
        End If

        Return "December"
    End Function

    ''' <summary>
    ''' Paints the selection highlight behind one day cell at grid position (row, col) of a month
    ''' whose origin is (mx, my); callers draw the day number over it afterwards. The cell's top is
    ''' my + (row + 1) * (h + 2) + titleHeight + 2, because rows are h + 2 px apart and the day-name
    ''' header fills the row above day row 0. A single-date selection gets a circle; a range gets a
    ''' circle plus a band to the right on its first day, a stub plus circle on its last day, and a
    ''' full band on days between.
    ''' </summary>
    Private Shared Sub drawSelectionDate(ByVal c As System.Windows.Forms.MonthCalendar, ByVal g As System.Drawing.Graphics, ByVal br As System.Drawing.SolidBrush, ByVal s As System.Drawing.Size, ByVal mx As Integer, ByVal my As Integer, ByVal columns() As Integer, ByVal row As Integer, ByVal col As Integer, ByVal w As Integer, ByVal h As Integer, ByVal titleHeight As Integer, ByVal d As DateTime)
        If (c.SelectionStart = c.SelectionEnd) Then
            'the user has selected a single date
            g.FillEllipse(br, New Rectangle(mx + columns(col), my + ((row + 1) * (h + 2)) + titleHeight + 2, w, h))
        ElseIf (d = c.SelectionStart) Then
            'the user has selected a range, and the current day is the start of the range
            g.FillEllipse(br, New Rectangle(mx + columns(col), my + ((row + 1) * (h + 2)) + titleHeight + 2, w, h))
            'fill two sides of the circle
            Dim xPlus As Integer
            ' The band reaches the next column's start plus 1 px; in the last column, 6, its width
            ' is s.Width, one month's width, less that column's offset plus 1. Example: columns(2)
            ' = 60 and columns(3) = 90 give xPlus = 31.
            If (col < 6) Then
                xPlus = columns(col + 1) - columns(col) + 1
            Else
                xPlus = s.Width - columns(col) + 1
            End If
            ' The band starts at the circle's centre, so the circle still shows as a rounded left
            ' end of the range.
            g.FillRectangle(br, New Rectangle(mx + columns(col) + w / 2, my + ((row + 1) * (h + 2)) + titleHeight + 2, xPlus, h))
        ElseIf (d = c.SelectionEnd) Then
            'selection has ended.  fill the left half of the square to the end selection circle
            g.FillRectangle(br, New Rectangle(mx + columns(col), my + ((row + 1) * (h + 2)) + titleHeight + 2, w / 4, h))
            ' The quarter-width stub drawn just before reaches back to the cell's left edge, where
            ' the previous day's band ends, and the circle then rounds off the right end of the
            ' range.
            g.FillEllipse(br, New Rectangle(mx + columns(col), my + ((row + 1) * (h + 2)) + titleHeight + 2, w, h))
        Else
            'fill a day that is neither the earliest or latest in the range
            Dim xPlus As Integer
            ' Days between the ends fill the whole cell width plus 1 px, so neighbouring cells
            ' join into one continuous band; xPlus is worked out as for the first day.
            If (col < 6) Then
                xPlus = columns(col + 1) - columns(col) + 1
            Else
                xPlus = s.Width - columns(col) + 1
            End If
            g.FillRectangle(br, New Rectangle(mx + columns(col), my + ((row + 1) * (h + 2)) + titleHeight + 2, xPlus, h))
        End If
    End Sub

    ''' <summary>
    ''' Draws a Button as a framed face from layered fills, then BackColor, background image, image
    ''' and caption, all clipped to an inner face so none of them covers the frame.
    ''' </summary>
    Private Shared Sub printButton(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.Button = widget

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim r As Rectangle = widgetRect
        Dim inner As Rectangle = New Rectangle(r.Left + 1, r.Top + 1, r.Width - 2, r.Height - 3)
        Dim outer As Rectangle

        ControlPaint.DrawButton(g, New Rectangle(r.Left, r.Top, r.Width - 13, r.Height - 10), ButtonState.Normal)
        ' The black fill and the lighter fill after it, together with the inner face filled later
        ' at left + 1, top + 1, width - 2, height - 3, leave a 1-px lighter strip on the left and
        ' top and black in the last column and last two rows, giving a raised edge with a shadow.
        ' The lighter colour is what PD_WinFormTools.multiplyColor returns for BackColor and 2.
        g.FillRectangle(New SolidBrush(Color.Black), r) '...and shadows!
        g.FillRectangle(New SolidBrush(PD_WinFormTools.multiplyColor(c.BackColor, 2)), New Rectangle(r.Left, r.Top, r.Width - 3, r.Height - 3))

        outer = intersectParentRect(c, form, inner)
        ' From here until ResetClip, drawing is limited to the inner face, so a large image or
        ' long caption cannot paint over the frame.
        g.SetClip(outer)

        g.FillRectangle(New SolidBrush(c.BackColor), inner)

        ' Order sets layering: the tiled background image goes under the aligned Image, and the
        ' caption is drawn last, over both.
        If (Not IsNothing(c.BackgroundImage)) Then
            drawTiledImage(g, inner, c.BackgroundImage)
        End If
        If (Not IsNothing(c.Image)) Then
            drawImage(g, inner, c.Image, c.ImageAlign)
        End If

        ' The caption is measured in the control's own font and getPrintTextPos then places it
        ' inside inner by TextAlign.
        Dim strSizeF As SizeF = g.MeasureString(c.Text, c.Font)
        Dim strW As Single = strSizeF.Width
        strSizeF = g.MeasureString(c.Text, c.Font)
        Dim strH As Single = strSizeF.Height
        Dim strX, strY As Integer
        getPrintTextPos(c.TextAlign, inner, strW, strH, strX, strY)
        g.DrawString(c.Text, c.Font, New System.Drawing.SolidBrush(c.ForeColor), strX, strY, New System.Drawing.StringFormat())

        g.ResetClip()
    End Sub

    ''' <summary>
    ''' Draws a CheckBox: BackColor and images over the whole bounds, a 13 x 13 box placed by
    ''' CheckAlign, and the caption laid out by TextAlign in the space the box leaves free.
    ''' Everything is clipped to the control's bounds until the end.
    ''' </summary>
    Private Shared Sub printCheckBox(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.CheckBox = widget

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim r As Rectangle = widgetRect
        Dim inner As Rectangle = New Rectangle(r.Left, r.Top, r.Width, r.Height)
        Dim mid As Rectangle

        mid = intersectParentRect(c, form, inner)
        g.SetClip(mid)

        g.FillRectangle(New SolidBrush(c.BackColor), r)

        If (Not IsNothing(c.BackgroundImage)) Then
            drawTiledImage(g, r, c.BackgroundImage)
        End If
        If (Not IsNothing(c.Image)) Then
            drawImage(g, inner, c.Image, c.ImageAlign)
        End If

        ' Each CheckAlign case sets the box's corner and inRect, the text area. A box on the left
        ' or right takes 17 px of width, 13 for the box and a 4-px gap; TopCenter and BottomCenter
        ' take 17 px of height instead; MiddleCenter leaves the text area whole, so the caption is
        ' laid out over the box.
        Dim inRect As Rectangle
        Dim boxX, boxY As Integer
        If (c.CheckAlign = System.Drawing.ContentAlignment.BottomCenter) Then
            inRect = New Rectangle(inner.Left, inner.Top, inner.Width, inner.Height - 17)
            ' 6.5 is half the box size, and the sum is rounded on assignment: a 100-px wide
            ' control at Left 0 gives 50 - 6.5 = 43.5, stored as 44.
            boxX = inner.Left + (inner.Width / 2) - 6.5
            ' Bottom alignments put the box flush with the bottom edge; the top alignments below
            ' leave a 2-px gap above it.
            boxY = inner.Bottom - 13
        ElseIf (c.CheckAlign = System.Drawing.ContentAlignment.BottomLeft) Then
            inRect = New Rectangle(inner.Left + 17, inner.Top, inner.Width - 17, inner.Height)
            boxX = inner.Left
            boxY = inner.Bottom - 13
        ElseIf (c.CheckAlign = System.Drawing.ContentAlignment.BottomRight) Then
            inRect = New Rectangle(inner.Left, inner.Top, inner.Width - 17, inner.Height)
            boxX = inner.Right - 13
            boxY = inner.Bottom - 13
        ElseIf (c.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter) Then
            inRect = New Rectangle(inner.Left, inner.Top, inner.Width, inner.Height)
            boxX = inner.Left + (inner.Width / 2) - 6.5
            boxY = inner.Top + (inner.Height / 2) - 6.5
        ElseIf (c.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft) Then
            inRect = New Rectangle(inner.Left + 17, inner.Top, inner.Width - 17, inner.Height)
            boxX = inner.Left
            boxY = inner.Top + (inner.Height / 2) - 6.5
        ElseIf (c.CheckAlign = System.Drawing.ContentAlignment.MiddleRight) Then
            inRect = New Rectangle(inner.Left, inner.Top, inner.Width - 17, inner.Height)
            boxX = inner.Right - 13
            boxY = inner.Top + (inner.Height / 2) - 6.5
        ElseIf (c.CheckAlign = System.Drawing.ContentAlignment.TopCenter) Then
            inRect = New Rectangle(inner.Left, inner.Top + 17, inner.Width, inner.Height - 17)
            boxX = inner.Left + (inner.Width / 2) - 6.5
            boxY = inner.Top + 2
        ElseIf (c.CheckAlign = System.Drawing.ContentAlignment.TopLeft) Then
            inRect = New Rectangle(inner.Left + 17, inner.Top, inner.Width - 17, inner.Height)
            boxX = inner.Left
            boxY = inner.Top + 2
        ElseIf (c.CheckAlign = System.Drawing.ContentAlignment.TopRight) Then
            inRect = New Rectangle(inner.Left, inner.Top, inner.Width - 17, inner.Height)
            boxX = inner.Right - 13
            boxY = inner.Top + 2
        End If

        ' Only the Checked property picks the state, so the box is drawn either ticked or empty.
        If (c.Checked()) Then
            ControlPaint.DrawCheckBox(g, boxX, boxY, 13, 13, ButtonState.Checked)
        Else
            ControlPaint.DrawCheckBox(g, boxX, boxY, 13, 13, ButtonState.Normal)
        End If

        Dim strSizeF As SizeF = g.MeasureString(c.Text, c.Font)
        Dim strW As Single = strSizeF.Width
        strSizeF = g.MeasureString(c.Text, c.Font)
        Dim strH As Single = strSizeF.Height
        Dim strX, strY As Integer
        getPrintTextPos(c.TextAlign, inRect, strW, strH, strX, strY)
        g.DrawString(c.Text, c.Font, New System.Drawing.SolidBrush(c.ForeColor), strX, strY, New System.Drawing.StringFormat())

        g.ResetClip()
    End Sub

    ''' <summary>
    ''' Draws a ComboBox as a sunken box with its Text at the left, centred vertically, and a 17-px
    ''' drop-down button on the right unless the style is Simple. The text's clip reaches 1 px past
    ''' the box on the top, left and bottom, and the button is drawn after the text, so it covers
    ''' any text under its 17 px.
    ''' </summary>
    Private Shared Sub printComboBox(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.ComboBox = widget

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim r As Rectangle = widgetRect

        ' Only the text's height is needed here, to centre it vertically in the box.
        Dim strSizeF As SizeF = g.MeasureString(c.Text, c.Font)
        Dim strH As Single = strSizeF.Height

        ' ButtonState.Pushed gives a sunken frame; the fill that follows starts 2 px in from the
        ' top and left and runs to the right and bottom edges, so only the left and top sides of
        ' the frame remain visible.
        ControlPaint.DrawButton(g, New Rectangle(r.Left, r.Top, r.Width - 2, r.Height), ButtonState.Pushed)
        g.FillRectangle(New System.Drawing.SolidBrush(c.BackColor), r.Left + 2, r.Top + 2, r.Width - 2, r.Height - 2)

        Dim mid As Rectangle = intersectParentRect(c, form, New Rectangle(r.Left - 1, r.Top - 1, r.Width - 1, r.Height + 2))
        g.SetClip(mid)
        g.DrawString(c.Text, c.Font, New System.Drawing.SolidBrush(c.ForeColor), r.Left, r.Top + (r.Height / 2) - (strH / 2), New System.Drawing.StringFormat())
        g.ResetClip()

        ' For the Simple style the routine stops before the drop-down button.
        If (c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple) Then
            Return
        End If

        ControlPaint.DrawComboButton(g, New Rectangle(r.Right - 17, r.Top + 2, 17, r.Height - 4), ButtonState.Normal)
    End Sub

    ''' <summary>
    ''' Draws a DataGrid from its bound data: backgrounds for the whole control, the header area and
    ''' the cell area, then the caption, the column names, each cell's text and the grid lines. Cell
    ''' positions come from GetCellBounds, which are relative to the grid, so r.Left and r.Top are
    ''' added to each. minX, minY, maxX and maxY start as the control's bounds and shrink to the
    ''' cell area when there are rows; they bound the BackColor fill and the grid lines.
    ''' </summary>
    Private Shared Sub printDataGrid(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.DataGrid = widget

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim r As Rectangle = widgetRect

        Dim i, j As Integer
        Dim cpHeight As Integer
        Dim hIdx As Integer
        Dim hProp, hHeight As Single
        Dim totalHeight As Single
        Dim dataView As DataView
        Dim dataTable As DataTable
        Dim cellBounds As Rectangle = New Rectangle(0, 0, 0, 0)
        Dim rowCount, colCount As Integer

        Dim maxX, minX, minY, maxY As Integer
        minX = r.Left
        maxX = r.Right
        minY = r.Top
        maxY = r.Bottom

        Dim mid As Rectangle
        mid = intersectParentRect(c, form, widgetRect)

        ' A DataTable source is read through its DefaultView. A source that is neither a DataTable
        ' nor a DataView is treated as having no data.
        If (TypeOf c.DataSource Is DataTable) Then
            dataView = CType(c.DataSource, DataTable).DefaultView
        ElseIf (TypeOf c.DataSource Is DataView) Then
            dataView = c.DataSource
        Else
            dataView = Nothing
        End If
        If Not (IsNothing(dataView)) Then
            dataTable = dataView.Table
        Else
            dataTable = Nothing
        End If

        ' Without data the bounds are not narrowed and cellBounds is still empty, so the three
        ' fills cover the whole control and BackColor ends on top; the caption band,
        ' CaptionFont.Height + 8 px tall, is all that is drawn over it.
        If (IsNothing(dataView)) Or (IsNothing(dataTable)) Then
            g.SetClip(mid)
            g.FillRectangle(New SolidBrush(c.BackgroundColor), r)
            g.FillRectangle(New SolidBrush(c.HeaderBackColor), New Rectangle(r.Left, r.Top, r.Width, maxY - r.Top + 1 + cellBounds.Height))
            g.FillRectangle(New SolidBrush(c.BackColor), New Rectangle(minX, minY, maxX - minX + 1, maxY - minY + 1 + cellBounds.Height))
            If (c.CaptionVisible) Then
                cpHeight = c.CaptionFont.Height + 8
                g.FillRectangle(New SolidBrush(c.CaptionBackColor), New Rectangle(r.Left, r.Top, r.Width, cpHeight))
                g.DrawString(c.CaptionText, c.CaptionFont, New SolidBrush(c.CaptionForeColor), r.Left + 4, r.Top + ((cpHeight - c.CaptionFont.Height) / 2))
                g.ResetClip()
                Exit Sub
            End If
            g.ResetClip()
        Else
            rowCount = dataTable.Rows.Count
            colCount = dataTable.Columns.Count

            'BackColor area: the area containing cells
            If (rowCount > 0) Then
                cellBounds = c.GetCellBounds(0, 0)
                minX = r.Left + cellBounds.Left
                minY = r.Top + cellBounds.Top
                If (colCount > 0) Then
                    cellBounds = c.GetCellBounds(rowCount - 1, colCount - 1)
                    maxX = r.Left + cellBounds.Right
                    maxY = r.Top + cellBounds.Bottom
                End If
            End If

            'Fill the entire backgrounds
            g.SetClip(mid)
            g.FillRectangle(New SolidBrush(c.BackgroundColor), r)
            ' cellBounds still holds the last cell read above, so both the header fill and the
            ' BackColor fill extend one cell height past maxY.
            g.FillRectangle(New SolidBrush(c.HeaderBackColor), New Rectangle(r.Left, r.Top, r.Width, maxY - r.Top + 1 + cellBounds.Height))
            g.FillRectangle(New SolidBrush(c.BackColor), New Rectangle(minX, minY, maxX - minX + 1, maxY - minY + 1 + cellBounds.Height))

            '...and get a few heights
            If (rowCount = 0) Or (colCount = 0) Then
                'Set some defaults...the control doesn't contain any information about this, so we guess it.
                If (c.CaptionVisible) Then
                    ' With no cell to measure, the caption and header heights are each taken as
                    ' their font's height plus 4 px; a hidden caption takes no height.
                    cpHeight = c.CaptionFont.Height + 4
                Else
                    cpHeight = 0
                End If
                hIdx = c.HeaderFont.Height + 4
                hHeight = cpHeight + hIdx
            Else
                ' The first cell's top is the combined height of caption and header, split between
                ' them in proportion to their font heights: a top of 40 with fonts 16 and 14 gives
                ' 40 * 16 / 30 = 21.3, stored as 21 for the caption, leaving 19 for the header. A
                ' hidden caption gets a share of 0 and the header the whole height.
                cellBounds = c.GetCellBounds(0, 0)
                hHeight = cellBounds.Top
                If (c.CaptionVisible) Then
                    cpHeight = c.CaptionFont.Height
                Else
                    cpHeight = 0
                End If
                hIdx = c.HeaderFont.Height
                hProp = cpHeight / (cpHeight + hIdx)
                totalHeight = hProp * hHeight
                cpHeight = totalHeight
                hIdx = hHeight - cpHeight
            End If

            'CaptionBackColor
            If (c.CaptionVisible) Then
                ' The caption band is painted over the header colour filled earlier, with its text
                ' 2 px in from the left and centred in cpHeight.
                g.FillRectangle(New SolidBrush(c.CaptionBackColor), New Rectangle(r.Left, r.Top, r.Width, cpHeight))
                g.DrawString(c.CaptionText, c.CaptionFont, New SolidBrush(c.CaptionForeColor), r.Left + 2, r.Top + ((cpHeight - c.CaptionFont.Height) / 2))
            End If

            '...now begin printing rows and text
            If (c.ColumnHeadersVisible) Then
                ' Column names come from the DataTable in column order, each clipped to its header
                ' cell, which is hIdx tall and starts right below the caption. Without rows there
                ' are no cell bounds to read, so column j is placed j * RowHeaderWidth from the
                ' control's left.
                For j = 0 To colCount - 1
                    If (rowCount = 0) Then
                        'We are stuck guessing the column width; assume everything is a uniform size (most common)
                        cellBounds = New Rectangle(r.Left + j * c.RowHeaderWidth, r.Top + cpHeight, PD_WinFormTools.min(cellBounds.Width, r.Right - r.Left - j * c.RowHeaderWidth + 1), hIdx)
                    Else
                        cellBounds = c.GetCellBounds(0, j)
                        cellBounds = New Rectangle(r.Left + cellBounds.Left, r.Top + cpHeight, PD_WinFormTools.min(cellBounds.Width, r.Right - r.Left - cellBounds.Left + 1), hIdx)
                    End If

                    mid = intersectParentRect(c, form, cellBounds)
                    g.SetClip(mid)

                    'Use the actual underlying table's column name: DataGrid doesn't give us a convenient way to access this property
                    g.DrawString(dataTable.Columns(j).ColumnName, c.HeaderFont, New SolidBrush(c.HeaderForeColor), cellBounds.Left, cellBounds.Top + ((hIdx - c.HeaderFont.Height) / 2))
                Next
            End If

            ' Without rows or columns there are no cells or lines to draw, so the routine stops
            ' after the headers.
            If (rowCount = 0 Or colCount = 0) Then
                g.ResetClip()
                Exit Sub
            End If

            'Now, begin printing the actual cell contents.
            For i = 0 To rowCount - 1
                For j = 0 To colCount - 1
                    ' Each cell's text is its value's ToString, drawn from the cell's top-left
                    ' corner in the grid's Font and ForeColor and clipped to the cell, whose
                    ' height is limited so the clip does not pass the control's bottom edge; long
                    ' text is cut at the cell edge.
                    cellBounds = c.GetCellBounds(i, j)
                    cellBounds = New Rectangle(r.Left + cellBounds.Left, r.Top + cellBounds.Top, cellBounds.Width, PD_WinFormTools.min(cellBounds.Height, r.Bottom - r.Top - cellBounds.Top))

                    mid = intersectParentRect(c, form, cellBounds)
                    g.SetClip(mid)

                    g.DrawString(c.Item(i, j).ToString(), c.Font, New System.Drawing.SolidBrush(c.ForeColor), cellBounds.Left, cellBounds.Top)
                Next j
            Next i

            mid = intersectParentRect(c, form, r)
            g.SetClip(mid)

            ' Grid lines are drawn last, over the cell text: one horizontal line per row at that
            ' row's bottom from minX to maxX, and one vertical line per column at its right edge
            ' from minY to maxY.
            Dim gridLinePen As Pen = New Pen(c.GridLineColor)
            If Not IsNothing(gridLinePen) Then
                'Gridlines are always drawn but can be one pixel: row lines first
                For i = 0 To rowCount - 1
                    cellBounds = c.GetCellBounds(i, 0) 'Lines extend the length of the control, so we only need to grab one column
                    g.DrawLine(gridLinePen, minX, r.Top + cellBounds.Bottom, maxX, r.Top + cellBounds.Bottom)
                Next

                For j = 0 To colCount - 1
                    cellBounds = c.GetCellBounds(0, j)
                    g.DrawLine(gridLinePen, r.Left + cellBounds.Right, minY, r.Left + cellBounds.Right, maxY)
                Next
            End If

            g.ResetClip()
        End If
    End Sub

    ''' <summary>
    ''' Draws a GroupBox: BackColor fill, tiled background image, then a frame whose top edge runs 6
    ''' px below the control's top. With a caption the top edge is split around the text, a stub
    ''' from 1 to 9 px, a gap as wide as the measured caption starting at 10 px, then the rest to
    ''' the right edge, and the caption is drawn at 10 px from the left and 1 px from the top. Text
    ''' that PD_WinFormTools.stringEmpty reports as empty gets a closed rectangle instead.
    ''' </summary>
    Private Shared Sub printGroupBox(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.GroupBox = widget
        Dim formX, formY As Integer
        Dim outer As Rectangle
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)


        Dim r As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim valMin As Integer

        g.FillRectangle(New SolidBrush(c.BackColor), r.Left, r.Top, r.Width, r.Height)

        outer = intersectParentRect(c, form, r)
        g.SetClip(outer)

        If (Not IsNothing(c.BackgroundImage)) Then
            drawTiledImage(g, r, c.BackgroundImage)
        End If

        valMin = CInt(c.BackColor.R)
        If (CInt(c.BackColor.G) < valMin) Then
            valMin = CInt(c.BackColor.G)
        End If
        If (CInt(c.BackColor.B) < valMin) Then
            valMin = CInt(c.BackColor.B)
        End If
        If (valMin < 10) Then
            valMin = 10
        End If

        ' The frame colour is whatever PD_WinFormTools.multiplyColor returns for the box's
        ' BackColor and 2, so it follows the box's own background.
        Dim penColor As Color = PD_WinFormTools.multiplyColor(c.BackColor, 2)

        Dim drawPen As System.Drawing.Pen = New System.Drawing.Pen(penColor)
        'GroupBox lines
        Dim strWidth As Integer
        If (PD_WinFormTools.stringEmpty(c.Text)) Then
            g.DrawRectangle(drawPen, r.Left + 1, r.Top + 6, r.Width - 2, r.Height - 7)
        Else
            Dim strSize As SizeF = g.MeasureString(c.Text, c.Font)
            strWidth = strSize.Width

            g.DrawLine(drawPen, r.Left + 1, r.Top + 6, r.Left + 9, r.Top + 6)
            g.DrawLine(drawPen, r.Left + 10 + strWidth, r.Top + 6, r.Right - 1, r.Top + 6)
            g.DrawLine(drawPen, r.Left + 1, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
            g.DrawLine(drawPen, r.Left + 1, r.Top + 6, r.Left + 1, r.Bottom - 1)
            g.DrawLine(drawPen, r.Right - 1, r.Top + 6, r.Right - 1, r.Bottom - 1)

            'Group box text
            g.DrawString(c.Text, c.Font, New System.Drawing.SolidBrush(c.ForeColor), r.Left + 10, r.Top + 1, New System.Drawing.StringFormat())
        End If

        g.ResetClip()
    End Sub

    ''' <summary>
    ''' Draws a Label: a background according to BorderStyle, background and foreground images
    ''' clipped to an inner area, text placed by TextAlign and clipped to the full bounds, and for
    ''' FixedSingle a black border drawn after the clip is cleared so it is never cut.
    ''' </summary>
    Private Shared Sub printLabel(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.Label = widget

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim r As Rectangle = widgetRect
        Dim inner As Rectangle = New Rectangle(r.Left + 1, r.Top + 1, r.Width - 5, r.Height - 5)
        Dim mid As Rectangle

        If (c.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D) Then
            ' Fixed3D is imitated by filling the whole bounds with the system Control colour and
            ' then BackColor inset 1 px, leaving a 1-px edge.
            g.FillRectangle(New SolidBrush(Color.FromName("Control")), r.Left, r.Top, r.Width, r.Height)
            g.FillRectangle(New SolidBrush(c.BackColor), r.Left + 1, r.Top + 1, r.Width - 2, r.Height - 2)
        Else
            g.FillRectangle(New SolidBrush(c.BackColor), r.Left, r.Top, r.Width, r.Height)
        End If

        ' Images are clipped to inner, 1 px in from the top and left and stopping 4 px short of
        ' the right and bottom edges; the clip is then widened to the full bounds for the text.
        mid = intersectParentRect(c, form, inner)
        g.SetClip(mid)

        If (Not IsNothing(c.BackgroundImage)) Then
            drawTiledImage(g, inner, c.BackgroundImage)
        End If
        If (Not IsNothing(c.Image)) Then
            drawImage(g, inner, c.Image, c.ImageAlign)
        End If

        mid = intersectParentRect(c, form, r)
        g.SetClip(mid)

        Dim strSizeF As SizeF = g.MeasureString(c.Text, c.Font)
        Dim strW As Single = strSizeF.Width
        strSizeF = g.MeasureString(c.Text, c.Font)
        Dim strH As Single = strSizeF.Height
        Dim strX, strY As Integer
        getPrintTextPos(c.TextAlign, r, strW, strH, strX, strY)
        g.DrawString(c.Text, c.Font, New System.Drawing.SolidBrush(c.ForeColor), strX, strY, New System.Drawing.StringFormat())
        g.ResetClip()

        If (c.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
            ControlPaint.DrawBorder(g, New Rectangle(r.Left, r.Top, r.Width + 1, r.Height + 1), Color.Black, ButtonBorderStyle.Solid)
        End If
    End Sub

    ''' <summary>
    ''' Draws a ListBox's items top to bottom starting with item 0, one per text line. The line
    ''' pitch is the measured height of 'A' in the control's font, and drawing stops when the next
    ''' line would start at or below the bottom edge or the items run out. Each item's text comes
    ''' from GetItemText, so the control's display formatting applies.
    ''' </summary>
    Private Shared Sub printListBox(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.ListBox = widget
        Dim formX, formY As Integer
        Dim mid As Rectangle

        Dim strSizeF As SizeF = g.MeasureString("A", c.Font)
        Dim strH As Single = strSizeF.Height

        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim r As Rectangle = widgetRect

        If (c.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D) Then
            ' Fixed3D draws a pushed button as a sunken frame; BackColor then fills all but a 2-px
            ' margin.
            ControlPaint.DrawButton(g, r.Left, r.Top, r.Width - 6, r.Height - 4, ButtonState.Pushed)
        End If

        g.FillRectangle(New SolidBrush(c.BackColor), r.Left + 2, r.Top + 2, r.Width - 4, r.Height - 4)

        mid = intersectParentRect(c, form, r)
        g.SetClip(mid)

        Dim curItem As Integer = 0
        Dim maxItem As Integer = c.Items.Count
        Dim tempY As Integer = r.Top + 2
        Dim textBrush As SolidBrush = New SolidBrush(c.ForeColor)

        While (tempY < r.Bottom And curItem < maxItem)
            g.DrawString(c.GetItemText(c.Items(curItem)), c.Font, textBrush, r.Left + 2, tempY, New System.Drawing.StringFormat())
            curItem = curItem + 1
            ' tempY is an Integer, so adding the Single height rounds every step: a height of 15.3
            ' advances exactly 15 px per line.
            tempY = tempY + strH
        End While

        If (c.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
            ControlPaint.DrawBorder(g, r, Color.Black, ButtonBorderStyle.Solid)
        End If

        g.ResetClip()
    End Sub

    ''' <summary>
    ''' Draws a ListView in stages, positioning everything from each item's GetBounds, which are
    ''' relative to the control, plus the form position and a 2-px frame offset: check boxes if
    ''' shown, each item's label background and text, then the view-specific parts (column headers,
    ''' subitems, icons and grid lines for Details; icons only for the other views), and finally a
    ''' FixedSingle border. The clip is narrowed for each string and widened back to the whole
    ''' control before the next part.
    ''' </summary>
    Private Shared Sub printListView(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.ListView = widget

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim mid As Rectangle

        Dim i, j, totalWidth As Integer
        Dim rowCount As Integer
        Dim colCount As Integer
        Dim txtAlign As System.Drawing.ContentAlignment
        Dim lineHeight As Integer
        Dim backColor, foreColor As System.Drawing.Color
        Dim itemFont As System.Drawing.Font
        Dim checkX, checkY As Integer
        Dim strX, strY As Integer
        Dim strSizeF As SizeF
        Dim outerRect As Rectangle
        Dim selRect, checkRect As Rectangle
        Dim gridPen As Pen
        Dim imgIdx As Integer

        'The ListView is tricky, because all sorts of detail settings can be stridently enforced only at runtime (like checkbox
        ' location in thumbnail view) while other details can be subtley enforced (like colors and fonts on a subitem line).

        'First, find the outer limits of the listview control's area, and intersect it with the form.
        outerRect = New Rectangle(formX, formY, c.Width, c.Height)
        ' The frame and fill follow the same sunken look and 2-px margin as printListBox.
        If (c.BorderStyle = BorderStyle.Fixed3D) Then
            ControlPaint.DrawButton(g, outerRect.Left, outerRect.Top, outerRect.Width - 6, outerRect.Height - 4, ButtonState.Pushed)
        End If
        g.FillRectangle(New SolidBrush(c.BackColor), outerRect.Left + 2, outerRect.Top + 2, outerRect.Width - 4, outerRect.Height - 4)

        mid = intersectParentRect(c, form, outerRect)
        g.SetClip(mid)

        ' An empty list skips every item-related stage, leaving only the frame, background and
        ' border.
        rowCount = c.Items.Count
        colCount = c.Columns.Count
        If (rowCount > 0) Then

            'Draw checkboxes if they are visible
            If (c.CheckBoxes) Then
                For i = 0 To rowCount - 1
                    If (c.View = View.LargeIcon) Then
                        ' In LargeIcon view with an image, the box sits 1 px left of the icon with
                        ' its bottom 2 px above the icon's bottom: an icon at (40, 10) that is 32
                        ' px tall puts the box at (26, 27). Without an image it sits 1 px left of
                        ' the label, level with the label's top.
                        If (Not IsNothing(c.LargeImageList) And c.Items(i).ImageIndex >= 0) Then
                            'the checkbox is located in the lower-left of an item box just above the icon's lower left corner
                            checkX = c.Items(i).GetBounds(ItemBoundsPortion.Icon).Location.X - 13 - 1
                            checkY = c.Items(i).GetBounds(ItemBoundsPortion.Icon).Location.Y + c.Items(i).GetBounds(ItemBoundsPortion.Icon).Size.Height - 13 - 2
                        Else
                            'the checkbox is located in the upper-left of an item box just above the item's text
                            checkX = c.Items(i).GetBounds(ItemBoundsPortion.Label).Location.X - 13 - 1
                            checkY = c.Items(i).GetBounds(ItemBoundsPortion.Label).Location.Y
                        End If
                    Else
                        ' The other views use the same offsets, with SmallImageList deciding
                        ' whether the icon or the label bounds are used.
                        If (Not IsNothing(c.SmallImageList) And c.Items(i).ImageIndex >= 0) Then
                            checkX = c.Items(i).GetBounds(ItemBoundsPortion.Icon).Location.X - 13 - 1
                            checkY = c.Items(i).GetBounds(ItemBoundsPortion.Icon).Location.Y + c.Items(i).GetBounds(ItemBoundsPortion.Icon).Size.Height - 13 - 2
                        Else
                            checkX = c.Items(i).GetBounds(ItemBoundsPortion.Label).Location.X - 13 - 1
                            checkY = c.Items(i).GetBounds(ItemBoundsPortion.Label).Location.Y
                        End If
                    End If

                    ' Item bounds are relative to the control, so the box is moved by the
                    ' control's form position plus the 2-px frame.
                    checkRect = New Rectangle(outerRect.Left + 2 + checkX, outerRect.Top + 2 + checkY, 13, 13)
                    If (c.Items(i).Checked()) Then
                        ControlPaint.DrawCheckBox(g, checkRect, ButtonState.Checked)
                    Else
                        ControlPaint.DrawCheckBox(g, checkRect, ButtonState.Normal)
                    End If
                Next i
            End If

            'Fill in the backcolors first.  Like listbox, these have to be guessed by column width in details view
            For i = 0 To rowCount - 1
                ' Only the label part of each item gets the item's BackColor; in Details view the
                ' subitem stage below fills the other columns.
                g.FillRectangle(New SolidBrush(c.Items(i).BackColor), outerRect.Left + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Label).Location.X, outerRect.Top + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Label).Location.Y, c.Items(i).GetBounds(ItemBoundsPortion.Label).Size.Width, c.Items(i).GetBounds(ItemBoundsPortion.Label).Size.Height)
                selRect = New Rectangle(outerRect.Left + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Label).Location.X, outerRect.Top + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Label).Location.Y, c.Items(i).GetBounds(ItemBoundsPortion.Label).Size.Width, c.Items(i).GetBounds(ItemBoundsPortion.Label).Size.Height)

                ' Details aligns the first column's text by that column's TextAlign and the other
                ' views use BottomLeft. Because getPrintTextPos below receives the label's own
                ' height as the text height, the Bottom alignments put the text at the label's
                ' top, and only their horizontal part has an effect.
                If (c.View() = View.Details) Then
                    Select Case c.Columns(0).TextAlign
                        Case HorizontalAlignment.Center
                            txtAlign = System.Drawing.ContentAlignment.BottomCenter
                        Case HorizontalAlignment.Left
                            txtAlign = System.Drawing.ContentAlignment.BottomLeft
                        Case HorizontalAlignment.Right
                            txtAlign = System.Drawing.ContentAlignment.BottomRight
                    End Select
                Else
                    txtAlign = System.Drawing.ContentAlignment.BottomLeft
                End If
                strSizeF = g.MeasureString(c.Items(i).Text, c.Items(i).Font)
                getPrintTextPos(txtAlign, selRect, strSizeF.Width, selRect.Height, strX, strY)
                selRect.Intersect(outerRect) 'Redefine selrect so that we don't drawstring() where we shouldn't
                mid = intersectParentRect(c, form, selRect)
                g.SetClip(mid)
                g.DrawString(c.Items(i).Text, c.Items(i).Font, New System.Drawing.SolidBrush(c.Items(i).ForeColor), strX, strY, New System.Drawing.StringFormat())

                mid = intersectParentRect(c, form, New Rectangle(outerRect.Left, outerRect.Top, outerRect.Width, outerRect.Height))
                g.SetClip(mid)
            Next
            Select Case c.View
                Case View.Details

                    'Calculate slightly less than row height
                    'Manually calculating the row height seems silly, but there is no "MinimumHeight" property for ListView textfields
                    If (rowCount = 1) Then
                        'Guess: the row goes all the way to the bottom of the control
                        lineHeight = outerRect.Bottom - c.Items(0).GetBounds(ItemBoundsPortion.Label).Location.Y + 1
                    Else
                        ' Row height is the distance between the first two labels' tops plus 1;
                        ' with a single item it runs from that label down to the control's bottom.
                        ' The same height is used for the header buttons and every subitem cell.
                        lineHeight = c.Items(1).GetBounds(ItemBoundsPortion.Label).Location.Y - c.Items(0).GetBounds(ItemBoundsPortion.Label).Location.Y + 1
                    End If

                    'Draw column headers
                    If (Not (c.HeaderStyle = ColumnHeaderStyle.None)) Then
                        ' Headers are laid out left to right, each Columns(j).Width wide with
                        ' totalWidth as the running left edge, and are drawn after the item
                        ' labels, so they cover any label under the header row. The button is 3 px
                        ' narrower than its column and the text's clip 6 px narrower, keeping the
                        ' text off the button's right edge; header text is always black in the
                        ' control's Font.
                        totalWidth = 0
                        For j = 0 To colCount - 1

                            selRect = New Rectangle(outerRect.Left + 2 + totalWidth, outerRect.Top + 2, c.Columns(j).Width - 3, lineHeight)
                            mid = intersectParentRect(c, form, outerRect)
                            g.SetClip(mid)
                            ControlPaint.DrawButton(g, selRect, ButtonState.Normal)

                            Select Case c.Columns(j).TextAlign
                                Case HorizontalAlignment.Center : txtAlign = System.Drawing.ContentAlignment.BottomCenter
                                Case HorizontalAlignment.Left : txtAlign = System.Drawing.ContentAlignment.BottomLeft
                                Case HorizontalAlignment.Right : txtAlign = System.Drawing.ContentAlignment.BottomRight
                            End Select

                            strSizeF = g.MeasureString(c.Columns(j).Text, c.Font)
                            getPrintTextPos(txtAlign, selRect, strSizeF.Width, selRect.Height, strX, strY)

                            selRect = New Rectangle(outerRect.Left + 2 + totalWidth, outerRect.Top + 2, c.Columns(j).Width - 6, lineHeight)
                            selRect.Intersect(outerRect)
                            mid = intersectParentRect(c, form, selRect)
                            g.SetClip(mid)
                            g.DrawString(c.Columns(j).Text, c.Font, New System.Drawing.SolidBrush(System.Drawing.Color.Black), strX, strY, New System.Drawing.StringFormat())

                            totalWidth = totalWidth + c.Columns(j).Width
                        Next

                        'Fill the rest of the header row
                        mid = intersectParentRect(c, form, outerRect)
                        g.SetClip(mid)
                        ' One more plain button covers the header row from the end of the last
                        ' column; its width exceeds the space left, and the clip to the control
                        ' cuts it at the right edge.
                        ControlPaint.DrawButton(g, New Rectangle(outerRect.Left + 2 + totalWidth, outerRect.Top + 2, outerRect.Right - outerRect.Left + 2 + totalWidth, lineHeight), ButtonState.Normal)
                    End If

                    'Draw subitems
                    If (colCount = 0) Then
                        totalWidth = 0
                    Else
                        ' Subitem columns start after column 0. For each column from 1, every
                        ' row's cell gets its back colour and, when the item has that subitem, its
                        ' text, using the item's style or the subitem's own as
                        ' UseItemStyleForSubItems decides.
                        totalWidth = c.Columns(0).Width
                    End If
                    For j = 1 To colCount - 1
                        For i = 0 To rowCount - 1
                            If (c.Items(i).UseItemStyleForSubItems) Then
                                itemFont = c.Items(i).Font
                                foreColor = c.Items(i).ForeColor
                                backColor = c.Items(i).BackColor
                            Else
                                itemFont = c.Items(i).SubItems(j).Font
                                foreColor = c.Items(i).SubItems(j).ForeColor
                                backColor = c.Items(i).SubItems(j).BackColor
                            End If

                            selRect = New Rectangle(outerRect.Left + 2 + totalWidth, outerRect.Top + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Label).Location.Y, c.Columns(j).Width, lineHeight)
                            g.FillRectangle(New SolidBrush(backColor), selRect)

                            If (j < c.Items(i).SubItems.Count) Then
                                'Note: text is only drawn if the given item has a subitem
                                selRect = New Rectangle(outerRect.Left + 2 + totalWidth, outerRect.Top + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Label).Location.Y, c.Columns(j).Width - 6, lineHeight)
                                Select Case c.Columns(j).TextAlign
                                    Case HorizontalAlignment.Center : txtAlign = System.Drawing.ContentAlignment.BottomCenter
                                    Case HorizontalAlignment.Left : txtAlign = System.Drawing.ContentAlignment.BottomLeft
                                    Case HorizontalAlignment.Right : txtAlign = System.Drawing.ContentAlignment.BottomRight
                                End Select

                                strSizeF = g.MeasureString(c.Items(i).SubItems(j).Text, itemFont)
                                ' As with the labels, the cell height is passed as the text
                                ' height, so the Bottom alignments place the text at the cell's
                                ' top and only the horizontal position depends on the alignment.
                                getPrintTextPos(txtAlign, selRect, strSizeF.Width, selRect.Height, strX, strY)
                                selRect.Intersect(outerRect)
                                mid = intersectParentRect(c, form, selRect)
                                g.SetClip(mid)
                                'Draw string here...
                                g.DrawString(c.Items(i).SubItems(j).Text, itemFont, New System.Drawing.SolidBrush(foreColor), strX, strY, New System.Drawing.StringFormat())
                                mid = intersectParentRect(c, form, outerRect)
                                g.SetClip(mid)
                            End If
                        Next
                        totalWidth = totalWidth + c.Columns(j).Width
                    Next

                    'Print all icons (if any)
                    If (Not IsNothing(c.SmallImageList)) Then
                        ' Small icons are drawn at each item's icon bounds, only for an ImageIndex
                        ' inside SmallImageList; items without an image are skipped.
                        For i = 0 To rowCount - 1
                            imgIdx = c.Items(i).ImageIndex
                            If (imgIdx >= 0 And imgIdx < c.SmallImageList.Images.Count) Then
                                g.DrawImage(c.SmallImageList.Images(imgIdx), outerRect.Left + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Icon).Location.X, outerRect.Top + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Icon).Location.Y)
                            End If
                        Next i
                    End If

                    'Draw gridlines
                    If (c.GridLines = True) Then
                        'Row lines first
                        gridPen = New Pen(Color.FromName("Control"))

                        ' Row lines run along each label's top across the inside width; column
                        ' lines are drawn at the right edge of every column, the last one included
                        ' when the columns have any width, all in the system Control colour.
                        For i = 0 To rowCount - 1
                            g.DrawLine(gridPen, outerRect.Left + 2, outerRect.Top + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Label).Location.Y, outerRect.Right - 2, outerRect.Top + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Label).Location.Y)
                        Next

                        'Line per column
                        If (colCount = 0) Then
                            totalWidth = 0
                        Else
                            totalWidth = c.Columns(0).Width
                        End If
                        For j = 1 To colCount - 1
                            g.DrawLine(gridPen, outerRect.Left + 2 + totalWidth, outerRect.Top + 2, outerRect.Left + 2 + totalWidth, outerRect.Bottom - 2)
                            totalWidth = totalWidth + c.Columns(j).Width
                        Next
                        If (totalWidth > 0) Then
                            g.DrawLine(gridPen, outerRect.Left + 2 + totalWidth, outerRect.Top + 2, outerRect.Left + 2 + totalWidth, outerRect.Bottom - 2)
                        End If
                    End If

                ' SmallIcon and List draw small icons only, LargeIcon draws from LargeImageList;
                ' the labels were already drawn above for every view.
                Case View.SmallIcon
                    If Not (IsNothing(c.SmallImageList)) Then
                        For i = 0 To rowCount - 1
                            imgIdx = c.Items(i).ImageIndex
                            If (imgIdx >= 0 And imgIdx < c.SmallImageList.Images.Count) Then
                                g.DrawImage(c.SmallImageList.Images(imgIdx), outerRect.Left + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Icon).Location.X, outerRect.Top + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Icon).Location.Y)
                            End If
                        Next
                    End If
                Case View.List
                    If Not (IsNothing(c.SmallImageList)) Then
                        For i = 0 To rowCount - 1
                            imgIdx = c.Items(i).ImageIndex
                            If (imgIdx >= 0 And imgIdx < c.SmallImageList.Images.Count) Then
                                g.DrawImage(c.SmallImageList.Images(imgIdx), outerRect.Left + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Icon).Location.X, outerRect.Top + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Icon).Location.Y)
                            End If
                        Next
                    End If
                Case View.LargeIcon
                    If Not (IsNothing(c.LargeImageList)) Then
                        For i = 0 To rowCount - 1
                            imgIdx = c.Items(i).ImageIndex
                            If (imgIdx >= 0 And imgIdx < c.LargeImageList.Images.Count) Then
                                g.DrawImage(c.LargeImageList.Images(imgIdx), outerRect.Left + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Icon).Location.X, outerRect.Top + 2 + c.Items(i).GetBounds(ItemBoundsPortion.Icon).Location.Y)
                            End If
                        Next
                    End If
            End Select

        End If

        If (c.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
            ControlPaint.DrawBorder(g, outerRect, Color.Black, ButtonBorderStyle.Solid)
        End If
        g.ResetClip()
    End Sub

    ''' <summary>
    ''' Draws a MonthCalendar as a grid of CalendarDimensions months, each SingleMonthSize tall and
    ''' SingleMonthSize.Width + 5 px apart horizontally: a title band with month and year, the seven
    ''' day names, a rule, then the day numbers in rows of seven with selection highlights and a red
    ''' circle on today. Days of the previous month fill the first row of the first month and, after
    ''' the last month, days counting from 1 fill the rows up to row 5, in TrailingForeColor. Rows
    ''' are the font height plus 2 px apart, and the optional 'Today:' line goes below the grid.
    ''' </summary>
    Private Shared Sub printMonthCalendar(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.MonthCalendar = widget
        Dim i, j As Integer
        Dim index As Integer
        ' Eight slots, indexes 0 to 7; slots 0 to 6 hold each weekday column's left offset within
        ' a month.
        Dim columns(7) As Integer

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim r As Rectangle = widgetRect

        Dim maxHeight As Integer = c.Font.Height
        ' maxWidth is the width of the footer's today circle: 30 px unless a today cell is drawn,
        ' which stores that cell's label width here.
        Dim maxWidth As Integer = 30
        Dim dayWidth As Integer
        Dim dayIdx As Integer
        ' The title band gets what remains of a month's height after 8 rows, but at least 2 rows:
        ' a 162-px month with a 13-px font leaves 162 - 8 * 15 = 42, above the 30-px minimum.
        Dim midTitleHeight As Integer = c.SingleMonthSize.Height - (8 * (maxHeight + 2))
        If (midTitleHeight < 2 * (maxHeight + 2)) Then
            midTitleHeight = 2 * (maxHeight + 2)
        End If
        ' br, in TitleBackColor, paints both the day names and the selection highlights.
        Dim br As New SolidBrush(c.TitleBackColor)

        Dim totalHeight, todayY, todayM, todayD As Integer
        ' totalHeight is the control's height plus 2 px, plus one more row when a today line or
        ' circle is shown; the BackColor fill below uses it.
        totalHeight = r.Height + 2
        ' When neither flag is set, the today year, month and day stay 0; no date has year 0, so
        ' no today circle can match.
        If (c.ShowToday = True) Or (c.ShowTodayCircle = True) Then
            totalHeight = totalHeight + maxHeight + 2
            todayY = DateTime.Today.Year()
            todayM = DateTime.Today.Month()
            todayD = DateTime.Today.Day()
        End If

        g.FillRectangle(New SolidBrush(c.BackColor), r.Left, r.Top, r.Width, totalHeight)

        ' firstMonth is used from here as a 0-based month number (getMonth, and firstMonth + 1 for
        ' DaysInMonth and DateTime), seeded with the 1-based Month of the display range's start; a
        ' start in December, 12, is wrapped to 0 of the next year before the first month is drawn.
        Dim firstSelectedDate As Date = c.GetDisplayRange(False).Start
        Dim firstMonth As Integer = firstSelectedDate.Month
        Dim firstYear As Integer = firstSelectedDate.Year

        'Columns
        Dim columnWidth As Integer = c.SingleMonthSize.Width - g.MeasureString("Sun Mon Tue Wed Thu Fri Sat", c.Font).Width - 8
        columnWidth = columnWidth / 6
        Dim currX As Integer = 2
        For i = 0 To 6
            columns(i) = currX

            Dim dayLabel As String = getDayString(c, i)
            currX = currX + g.MeasureString(dayLabel, c.Font).Width + columnWidth
        Next

        For j = 0 To c.CalendarDimensions.Height - 1
            Dim y As Integer = r.Top + j * c.SingleMonthSize.Height
            For i = 0 To c.CalendarDimensions.Width - 1
                ' Each month's origin (x, y): months step SingleMonthSize.Width + 5 px across and
                ' SingleMonthSize.Height down.
                Dim x As Integer = r.Left + i * (c.SingleMonthSize.Width + 5)

                ' Only the title band gets TitleBackColor; the day area keeps the BackColor filled
                ' for the whole control.
                g.FillRectangle(New SolidBrush(c.TitleBackColor), x, y, c.SingleMonthSize.Width, midTitleHeight)
                If (firstMonth > 11) Then
                    firstMonth = firstMonth - 12
                    firstYear = firstYear + 1
                End If

                'Before drawing the individual month, print the month title
                Dim str As String = getMonth(firstMonth) & ", " & firstYear.ToString
                ' The title is centred horizontally in the month and vertically in the title band.
                Dim strX As Integer = x + (c.SingleMonthSize.Width - g.MeasureString(str, c.Font).Width) / 2
                Dim strY As Integer = y + (midTitleHeight - c.Font.Height) / 2
                g.DrawString(str, c.Font, New System.Drawing.SolidBrush(c.TitleForeColor), strX, strY, New System.Drawing.StringFormat())

                'Now draw the individual month
                For index = 0 To 6
                    str = getDayString(c, index)
                    ' Day names start 2 px below the title band, in the column offsets computed
                    ' above.
                    g.DrawString(str, c.Font, br, x + columns(index), y + midTitleHeight + 2, New System.Drawing.StringFormat())
                Next

                Dim x1 As Integer = x + columns(0) + 2
                Dim x2 As Integer = x + columns(6) - 2

                Dim linePen As Pen = New Pen(c.ForeColor)
                ' The rule under the day names runs from 2 px right of the first column to 2 px
                ' left of the last column plus the width of the last name, which str still holds
                ' from the loop above.
                g.DrawLine(linePen, x1, y + midTitleHeight + maxHeight + 3, x2 + g.MeasureString(str, c.Font).Width, y + midTitleHeight + maxHeight + 3)

                Dim currRow As Integer = 0
                ' firstMonth + 1 turns the 0-based index back into the 1-based month DateTime
                ' expects.
                Dim daysInMonth As Integer = System.DateTime.DaysInMonth(firstYear, firstMonth + 1)
                Dim firstDay As DateTime = New DateTime(firstYear, firstMonth + 1, 1)
                Dim col As Color
                Dim displayDate As DateTime

                Dim currCol As Integer 'The column at which the first day of the month starts
                ' currCol is the grid column of the 1st of the month. Both terms are in 0..6, so
                ' one addition of 7 wraps the difference.
                currCol = CInt(firstDay.DayOfWeek) - getDayIndex(c.FirstDayOfWeek)
                If (currCol < 0) Then
                    currCol = currCol + 7
                End If
                ' Leading days are drawn only for the first month, and only when its 1st is not in
                ' column 0: the previous month's last currCol days fill row 0, columns 0 to
                ' currCol - 1. With the 1st in column 2 after a 31-day month, 30 and 31 are drawn.
                If (j = 0 And i = 0 And currCol > 0) Then
                    Dim lastDaysInMonth, lastCount, lastMonth, lastYear As Integer
                    ' January's previous month is December of the year before.
                    If (firstMonth = 0) Then
                        lastDaysInMonth = DateTime.DaysInMonth(firstYear - 1, 12)
                    Else
                        lastDaysInMonth = DateTime.DaysInMonth(firstYear, firstMonth)
                    End If
                    lastCount = 0

                    For index = lastDaysInMonth - currCol + 1 To lastDaysInMonth
                        ' The name picked here only serves to measure a label width, which centres
                        ' the number and sizes its highlight and circle.
                        dayIdx = CInt(firstDay.DayOfWeek) + lastCount
                        If (dayIdx > 6) Then dayIdx = dayIdx - 7
                        str = getDayString(c, dayIdx)
                        dayWidth = g.MeasureString(str, c.Font).Width

                        strX = x + columns(lastCount) + (dayWidth - g.MeasureString(index.ToString, c.Font).Width) / 2
                        lastMonth = firstMonth
                        lastYear = firstYear
                        If (lastMonth = 0) Then
                            lastMonth = 11
                            lastYear = lastYear - 1
                        Else
                            lastMonth = lastMonth - 1
                        End If
                        displayDate = New System.DateTime(lastYear, lastMonth + 1, index)
                        ' Leading days inside the selection are drawn in TitleForeColor over a
                        ' highlight; the others use TrailingForeColor.
                        If (displayDate >= c.SelectionStart And displayDate <= c.SelectionEnd) Then
                            'we are inside a selection area
                            col = c.TitleForeColor
                            drawSelectionDate(c, g, br, c.SingleMonthSize, x, y, columns, currRow, lastCount, dayWidth, maxHeight, midTitleHeight, displayDate)
                        Else
                            col = c.TrailingForeColor
                        End If

                        If (c.ShowTodayCircle) And (lastYear = todayY) And (lastMonth + 1 = todayM) And (index = todayD) Then
                            maxWidth = dayWidth
                            g.DrawEllipse(New Pen(Color.Red, 2), New Rectangle(x + columns(lastCount), y + ((currRow + 1) * (maxHeight + 2)) + midTitleHeight + 2, dayWidth, maxHeight))
                        End If

                        ' Leading days all sit in the first day row, one row pitch below the title
                        ' band.
                        g.DrawString(index.ToString, c.Font, New System.Drawing.SolidBrush(col), strX, y + (maxHeight + 2) + midTitleHeight + 2, New System.Drawing.StringFormat())
                        lastCount = lastCount + 1
                    Next
                End If
                ' The month's own days start in column currCol of row 0 and wrap to the next row
                ' after column 6; currRow and currCol are left on the cell after the last day,
                ' where the trailing fill continues.
                For index = 1 To daysInMonth
                    dayIdx = CInt(firstDay.DayOfWeek) + currCol
                    If (dayIdx > 6) Then
                        dayIdx = dayIdx - 7
                    End If
                    str = getDayString(c, dayIdx)
                    dayWidth = g.MeasureString(str, c.Font).Width

                    strX = x + columns(currCol) + (dayWidth - g.MeasureString(index.ToString, c.Font).Width) / 2
                    displayDate = New System.DateTime(firstYear, firstMonth + 1, index)
                    If (displayDate >= c.SelectionStart And displayDate <= c.SelectionEnd) Then
                        'we are inside a selection area
                        col = c.TitleForeColor
                        ' The highlight is drawn before the number so the text lies over it.
                        drawSelectionDate(c, g, br, c.SingleMonthSize, x, y, columns, currRow, currCol, dayWidth, maxHeight, midTitleHeight, displayDate)
                    Else
                        col = c.ForeColor
                    End If

                    ' The today circle uses the same cell rectangle as the highlight, and the
                    ' label width is kept in maxWidth for the footer circle.
                    If (c.ShowTodayCircle) And (firstYear = todayY) And (firstMonth + 1 = todayM) And (index = todayD) Then
                        maxWidth = dayWidth
                        g.DrawEllipse(New Pen(Color.Red, 2), New Rectangle(x + columns(currCol), y + ((currRow + 1) * (maxHeight + 2)) + midTitleHeight + 2, dayWidth, maxHeight))
                    End If

                    g.DrawString(index.ToString, c.Font, New System.Drawing.SolidBrush(col), strX, y + ((currRow + 1) * (maxHeight + 2)) + midTitleHeight + 2, New System.Drawing.StringFormat())

                    currCol = currCol + 1
                    If (currCol = 7) Then
                        currCol = 0
                        currRow = currRow + 1
                    End If
                Next

                ' The month index advances once per grid cell, wrapping from 11 to 0 together with
                ' the year.
                firstMonth = firstMonth + 1
                If (firstMonth > 11) Then
                    firstMonth = firstMonth - 12
                    firstYear = firstYear + 1
                End If

                'Fill in days of next month, for a complete calendar (* it appears that the MonthCalendar shows the first month always, 
                ' even if all 6 weeks are not used)
                If (i = c.CalendarDimensions.Width - 1 And j = c.CalendarDimensions.Height - 1) Then
                    index = 1
                    ' Runs only after the last month and only when it ended before row 5: the
                    ' remaining cells of the current row and every row down to row 5 get day
                    ' numbers counting from 1, in TrailingForeColor unless they fall in the
                    ' selection. currCol is always below 7 here, since the day loop resets it on
                    ' reaching 7.
                    If (currRow < 5 And currCol < 7) Then
                        While (currRow < 6)
                            While (currCol < 7)
                                dayIdx = CInt(firstDay.DayOfWeek) + currCol
                                If (dayIdx > 6) Then
                                    dayIdx = dayIdx - 7
                                End If
                                str = getDayString(c, dayIdx)
                                dayWidth = g.MeasureString(str, c.Font).Width

                                strX = x + columns(currCol) + (dayWidth - g.MeasureString(index.ToString, c.Font).Width) / 2
                                Dim displayMonth, displayYear As Integer
                                displayMonth = firstMonth
                                displayYear = firstYear
                                If (displayMonth = 11) Then
                                    displayMonth = 0
                                    displayYear = displayYear + 1
                                Else
                                    displayMonth = displayMonth + 1
                                End If
                                displayDate = New System.DateTime(displayYear, displayMonth + 1, index)
                                If (displayDate >= c.SelectionStart And displayDate <= c.SelectionEnd) Then
                                    'we are inside a selection area
                                    col = c.TitleForeColor
                                    drawSelectionDate(c, g, br, c.SingleMonthSize, x, y, columns, currRow, currCol, dayWidth, maxHeight, midTitleHeight, displayDate)
                                Else
                                    col = c.TrailingForeColor
                                End If

                                If (c.ShowTodayCircle) And (displayYear = todayY) And (displayMonth + 1 = todayM) And (index = todayD) Then
                                    maxWidth = dayWidth
                                    g.DrawEllipse(New Pen(Color.Red, 2), New Rectangle(x + columns(currCol), y + ((currRow + 1) * (maxHeight + 2)) + midTitleHeight + 2, dayWidth, maxHeight))
                                End If

                                g.DrawString(index.ToString, c.Font, New System.Drawing.SolidBrush(col), strX, y + ((currRow + 1) * (maxHeight + 2)) + midTitleHeight + 2, New System.Drawing.StringFormat())
                                index = index + 1
                                currCol = currCol + 1
                            End While
                            currCol = 0
                            currRow = currRow + 1
                        End While
                    End If
                End If

            Next
        Next

        ' The footer sits 4 px above totalHeight, in the extra row added for it; with the circle
        ' shown, the text moves right by the circle's width.
        If (c.ShowToday = True) Then
            Dim fBold As New System.Drawing.Font(c.Font, FontStyle.Bold)
            Dim circleOffset As Integer
            If (c.ShowTodayCircle = True) Then
                g.DrawEllipse(New Pen(Color.Red, 2), New Rectangle(r.Left + 4, r.Top + totalHeight - c.Font.Height - 4, maxWidth, c.Font.Height))
                circleOffset = maxWidth
            Else
                circleOffset = 0
            End If
            g.DrawString("Today: " & Today.Date.ToShortDateString, fBold, New System.Drawing.SolidBrush(c.ForeColor), r.Left + circleOffset + 6, r.Top + totalHeight - c.Font.Height - 4, New System.Drawing.StringFormat())
        End If
    End Sub

    ''' <summary>
    ''' Draws a NumericUpDown the way printComboBox draws its box: a sunken frame, BackColor inside,
    ''' the current Text 2 px from the left and centred vertically, then up and down scroll buttons
    ''' 17 px wide at the right edge, each about half the height. For a height of 20 the up button
    ''' covers rows 1 to 9 and the down button rows 10 to 19.
    ''' </summary>
    Private Shared Sub printNumericUpDown(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.NumericUpDown = widget

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim r As Rectangle = widgetRect
        Dim strSizeF As SizeF = g.MeasureString(c.Text, c.Font)
        Dim strH As Single = strSizeF.Height

        ControlPaint.DrawButton(g, New Rectangle(r.Left, r.Top, r.Width - 2, r.Height), ButtonState.Pushed)
        g.FillRectangle(New SolidBrush(c.BackColor), r.Left + 2, r.Top + 2, r.Width - 2, r.Height - 2)

        Dim mid As Rectangle = intersectParentRect(c, form, New Rectangle(r.Left - 1, r.Top - 1, r.Width - 1, r.Height + 2))

        g.SetClip(mid)
        g.DrawString(c.Text, c.Font, New System.Drawing.SolidBrush(c.ForeColor), r.Left + 2, r.Top + (r.Height / 2) - (strH / 2), New System.Drawing.StringFormat())
        g.ResetClip()

        ControlPaint.DrawScrollButton(g, New Rectangle(r.Right - 17, r.Top + 1, 17, (r.Height / 2) - 1), ScrollButton.Up, ButtonState.Normal)
        ControlPaint.DrawScrollButton(g, New Rectangle(r.Right - 17, r.Top + (r.Height / 2), 17, r.Height / 2), ScrollButton.Down, ButtonState.Normal)
    End Sub

    ''' <summary>
    ''' Draws a Panel's background only; printControls draws its child controls afterwards, over it.
    ''' Fixed3D gets a sunken button frame over the whole bounds with the BackColor fill and tiled
    ''' image inset 2 px; other styles fill the whole bounds, and FixedSingle adds a black border
    ''' after the clip is reset.
    ''' </summary>
    Private Shared Sub printPanel(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.Panel = widget

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim r As Rectangle = widgetRect

        Dim outer, inner As Rectangle

        If (c.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D) Then
            ControlPaint.DrawButton(g, r.Left, r.Top, r.Width, r.Height, ButtonState.Pushed)

            inner = New Rectangle(r.Left + 2, r.Top + 2, r.Width - 4, r.Height - 4)
            outer = intersectParentRect(c, form, inner)
            g.SetClip(outer)

            g.FillRectangle(New System.Drawing.SolidBrush(c.BackColor), inner.Left, inner.Top, inner.Width, inner.Height)

            If (Not IsNothing(c.BackgroundImage)) Then
                drawTiledImage(g, inner, c.BackgroundImage)
            End If
        Else
            g.FillRectangle(New System.Drawing.SolidBrush(c.BackColor), r.Left, r.Top, r.Width, r.Height)

            inner = New Rectangle(r.Left, r.Top, r.Width, r.Height)
            outer = intersectParentRect(c, form, inner)
            g.SetClip(outer)

            If (Not IsNothing(c.BackgroundImage)) Then
                drawTiledImage(g, inner, c.BackgroundImage)
            End If
        End If

        g.ResetClip()

        If (c.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
            ControlPaint.DrawBorder(g, New Rectangle(r.Left, r.Top, r.Width + 1, r.Height + 1), Color.Black, ButtonBorderStyle.Solid)
        End If

    End Sub

    ''' <summary>
    ''' Draws a PictureBox as printPanel draws a Panel, adding Image at its natural size in the
    ''' top-left corner of the inner area, clipped to that area.
    ''' </summary>
    Private Shared Sub printPictureBox(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.PictureBox = widget

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim r As Rectangle = widgetRect

        Dim outer, inner As Rectangle

        If (c.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D) Then
            ControlPaint.DrawButton(g, r.Left, r.Top, r.Width, r.Height, ButtonState.Pushed)

            inner = New Rectangle(r.Left + 2, r.Top + 2, r.Width - 4, r.Height - 4)
            outer = intersectParentRect(c, form, inner)
            g.SetClip(outer)

            g.FillRectangle(New System.Drawing.SolidBrush(c.BackColor), inner.Left, inner.Top, inner.Width, inner.Height)

            If (Not IsNothing(c.BackgroundImage)) Then
                drawTiledImage(g, inner, c.BackgroundImage)
            End If
            If (Not IsNothing(c.Image)) Then
                drawImage(g, inner, c.Image, ContentAlignment.TopLeft)
            End If
        Else
            g.FillRectangle(New System.Drawing.SolidBrush(c.BackColor), r.Left, r.Top, r.Width, r.Height)

            inner = New Rectangle(r.Left, r.Top, r.Width, r.Height)
            outer = intersectParentRect(c, form, inner)
            g.SetClip(outer)

            If (Not IsNothing(c.BackgroundImage)) Then
                drawTiledImage(g, inner, c.BackgroundImage)
            End If
            If (Not IsNothing(c.Image)) Then
                drawImage(g, inner, c.Image, ContentAlignment.TopLeft)
            End If
        End If

        g.ResetClip()

        If (c.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
            ControlPaint.DrawBorder(g, New Rectangle(r.Left, r.Top, r.Width + 1, r.Height + 1), Color.Black, ButtonBorderStyle.Solid)
        End If
    End Sub

    ''' <summary>
    ''' Draws a ProgressBar as a sunken frame with blue blocks from the left; each block is Height /
    ''' 1.7 px wide with 2-px gaps, and the block count is the filled length divided by the block
    ''' width, rounded.
    ''' </summary>
    Private Shared Sub printProgressBar(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.ProgressBar = widget
        Dim formX, formY As Integer

        Dim widgetRect As Rectangle
        Dim outerRect, innerRect As Rectangle

        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        widgetRect = New Rectangle(formX, formY, c.Width, c.Height)
        outerRect = widgetRect
        ControlPaint.DrawButton(g, outerRect.Left, outerRect.Top, outerRect.Width, outerRect.Height, ButtonState.Pushed)

        Dim blockWidth As Single = (outerRect.Height / 1.7)
        ' The bar length is (Value - Minimum) / (Maximum - Minimum) of the inner width. With Value 50 in 0 to
        ' 100 and a width of 104, that is 0.5 * 100 = 50 pixels, and a height of 17 gives 10-pixel
        ' blocks, so 5 blocks. Maximum equal to Minimum makes the divisor 0, and the conversion to
        ' Integer below then throws OverflowException.
        Dim valWidth As Single = ((c.Value - c.Minimum) / (c.Maximum - c.Minimum)) * (outerRect.Width - 4)
        Dim blockCount As Single = valWidth / blockWidth
        ' Integer assignment rounds halves to even, and the check below bumps a remaining half up:
        ' 4.5 first becomes 4 with 0.5 left, giving 5 blocks, and 5.5 becomes 6 with -0.5 left,
        ' staying 6, so halves always round up.
        Dim blockFullCount As Integer = blockCount
        Dim blockCountProp As Single = blockCount - blockFullCount
        If (blockCountProp >= (1 / 2)) Then
            blockFullCount = blockFullCount + 1
        End If

        ' Blocks go in an area 2 px in from the sides, 3 px from the top and 2 px from the bottom,
        ' and the clip to it cuts any block that would run past the right end.
        widgetRect = New Rectangle(outerRect.Left + 2, outerRect.Top + 3, outerRect.Width - 4, outerRect.Height - 5)
        innerRect = widgetRect
        Dim midRect As Rectangle
        midRect = intersectParentRect(c, form, innerRect)
        g.SetClip(midRect)

        Dim currX As Integer = innerRect.Left
        Dim blueBrush As SolidBrush = New SolidBrush(Color.Blue)
        For blocks As Integer = 1 To blockFullCount
            ' currX is an Integer, so each step of blockWidth + 2 is rounded; 10-px blocks start
            ' at offsets 0, 12, 24 and so on.
            g.FillRectangle(blueBrush, currX, innerRect.Top, blockWidth, innerRect.Height)
            currX = currX + blockWidth + 2
        Next

        g.ResetClip()
    End Sub

    ''' <summary>
    ''' Draws a RadioButton with its 12 x 12 glyph always at the left, 1 px in and centred
    ''' vertically, and both the image and the caption in the area from 16 px onward; CheckAlign is
    ''' not read. Background and image are clipped to the control, while the glyph and text are
    ''' drawn after the clip is reset.
    ''' </summary>
    Private Shared Sub printRadioButton(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.RadioButton = widget

        Dim formX, formY As Integer
        Dim strSizeF As SizeF = g.MeasureString(c.Text, c.Font)
        Dim strH As Single = strSizeF.Height

        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim innerRect As Rectangle = widgetRect

        g.FillRectangle(New SolidBrush(c.BackColor), innerRect.Left, innerRect.Top, innerRect.Width, innerRect.Height)

        Dim outerRect, imgRect As Rectangle

        outerRect = intersectParentRect(c, form, innerRect)
        g.SetClip(outerRect)

        If (Not IsNothing(c.BackgroundImage)) Then
            drawTiledImage(g, innerRect, c.BackgroundImage)
        End If
        If (Not IsNothing(c.Image)) Then
            ' The image area starts 16 px in, past the glyph column, and 3 px down.
            imgRect = New Rectangle(innerRect.Left + 16, innerRect.Top + 3, innerRect.Width - 16, innerRect.Height - 3)

            drawImage(g, imgRect, c.Image, c.ImageAlign)
        End If

        g.ResetClip()

        If (c.Checked) Then
            ' Height / 2 - 6 centres the 12-px glyph: a 24-px control puts it on rows 6 to 17.
            ControlPaint.DrawRadioButton(g, New Rectangle(innerRect.Left + 1, innerRect.Top + ((innerRect.Height / 2) - 6), 12, 12), ButtonState.Checked)
        Else
            ControlPaint.DrawRadioButton(g, New Rectangle(innerRect.Left + 1, innerRect.Top + ((innerRect.Height / 2) - 6), 12, 12), ButtonState.Normal)
        End If

        Dim strW As Single = g.MeasureString(c.Text, c.Font).Width
        strH = g.MeasureString(c.Text, c.Font).Height

        Dim textRect As Rectangle
        textRect = New Rectangle(innerRect.Left + 16, innerRect.Top, innerRect.Width - 16, innerRect.Height)
        Dim strX, strY As Integer

        getPrintTextPos(c.TextAlign, textRect, strW, strH, strX, strY)
        g.DrawString(c.Text, c.Font, New System.Drawing.SolidBrush(c.ForeColor), strX, strY, New System.Drawing.StringFormat())
    End Sub

    ''' <summary>
    ''' Draws a RichTextBox one character at a time so each keeps its own font and colour: every
    ''' character is selected in the control to read SelectionFont and SelectionColor, then drawn
    ''' where GetPositionFromCharIndex reports it, moved into form coordinates. Characters on one
    ''' line are lowered so their bottoms line up with the line's tallest font. Each Select call
    ''' changes the control's live selection, and the routine ends with it on the last character
    ''' read.
    ''' </summary>
    Private Shared Sub printRichTextBox(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.RichTextBox = widget
        Dim mid As Rectangle
        Dim textCol As Color
        Dim textFont As Font
        Dim strH As Single = g.MeasureString("A", c.Font).Height

        'Points per pixel
        Dim pointPerPixel As Single = 5 / 6

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim r As Rectangle = widgetRect

        If (c.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D) Then
            ControlPaint.DrawButton(g, r.Left, r.Top, r.Width - 7, r.Height - 9, ButtonState.Pushed)

            g.FillRectangle(New System.Drawing.SolidBrush(c.BackColor), r.Left + 1, r.Top + 1, r.Width - 2, r.Height - 2)
        Else
            g.FillRectangle(New System.Drawing.SolidBrush(c.BackColor), r.Left, r.Top, r.Width, r.Height)
        End If

        Dim i, j As Integer
        Dim lastLine As Integer
        Dim currLine As Integer
        Dim lineDone As Boolean
        Dim maxHeight As Integer = 0
        Dim lineHeight As Single
        Dim curHeight As Single
        Dim fsty As FontStyle

        Dim len As Integer = c.Text.Length
        Dim x As Integer

        Dim curAdjust As Single
        Dim curY As Integer
        ' With empty text the loop never runs, so only the background and border are drawn.
        Dim bTextLineDone As Boolean = (len = 0)

        mid = intersectParentRect(c, form, r)
        g.SetClip(mid)

        'The RichTextBox is the king of all text controls, capable of displaying a myriad assortment of fonts
        i = 0
        lastLine = -1
        Dim lastItalic As Boolean = False
        Dim italicOverHang As Single = 0
        x = r.Left + 2

        While Not (bTextLineDone)
            'Get the line number of the current char index
            currLine = c.GetLineFromCharIndex(i)

            'Ascertain the maximum font size on this new line, and cache it
            If (currLine <> lastLine) Then
                maxHeight = 0
                italicOverHang = 0
                lastItalic = False
                x = r.Left + 2
                j = i
                lineDone = False
                While Not (lineDone)
                    If (c.GetLineFromCharIndex(j) = currLine) Then
                        'Select the character to read its font
                        c.Select(j, 1)

                        textFont = c.SelectionFont

                        'Re-construct the font style
                        fsty = New FontStyle
                        If (c.SelectionFont.Bold = True) Then fsty = fsty Or FontStyle.Bold
                        If (c.SelectionFont.Italic = True) Then fsty = fsty Or FontStyle.Italic
                        If (c.SelectionFont.Strikeout = True) Then fsty = fsty Or FontStyle.Strikeout

                        'Construct a font using GraphicsUnit.Point, which is automatically converted to pixel units
                        Dim startFont As Font = New System.Drawing.Font(c.SelectionFont.FontFamily, c.SelectionFont.SizeInPoints, fsty, GraphicsUnit.Point)

                        If (IsNothing(startFont)) Then Return

                        lineHeight = startFont.Height
                        lineHeight = lineHeight * pointPerPixel
                        If (lineHeight > maxHeight) Then
                            maxHeight = lineHeight
                        End If
                    Else
                        lineDone = True
                    End If

                    j = j + 1
                    If (j = len) Then
                        lineDone = True
                    End If
                End While

                lastLine = currLine
            End If

            'Select the current character in the RTB and retrieve its font
            c.Select(i, 1)
            textFont = c.SelectionFont

            ' After an italic run ends, the following characters move right by a sixth of the
            ' width of an italic 'A', leaving room for the slanted last letter: a 12-px 'A' shifts
            ' them 2 px. Shifts add up over several italic runs until x is reset for the next
            ' line.
            If (textFont.Italic = False) And (lastItalic = True) Then
                x = x + italicOverHang / 6
            End If
            lastItalic = textFont.Italic

            If (lastItalic) Then
                italicOverHang = g.MeasureString("A", textFont).Width
            Else
                italicOverHang = 0
            End If

            'Find the positioning of the current character
            Dim pixelPos As Point = c.GetPositionFromCharIndex(i)
            curHeight = textFont.Height
            curHeight = curHeight * pointPerPixel
            ' curAdjust lowers shorter characters: with a line maximum of 20 and this character at
            ' 15 * 5 / 6 = 12.5, it drops 7.5 px, rounded when curY is stored.
            If (maxHeight > curHeight) Then
                curAdjust = maxHeight - curHeight
            Else
                curAdjust = 0
            End If

            curY = pixelPos.Y + r.Top + curAdjust
            ' Characters above the top edge are skipped; once a character lies below the bottom
            ' edge the loop ends after it.
            If (curY >= r.Top) Then
                'This character needs to be selectively redrawn with the correct font
                textCol = c.SelectionColor
                Dim curText As String = c.Text.Substring(i, 1)
                ' x holds the left edge plus 2 px and any italic shift; pixelPos.X is the
                ' character's offset within the control.
                g.DrawString(curText, textFont, New System.Drawing.SolidBrush(textCol), pixelPos.X + x, curY)
            End If

            i = i + 1
            If (i = len) Or (curY > r.Bottom) Then
                bTextLineDone = True
            End If
        End While

        g.ResetClip()

        If (c.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
            ControlPaint.DrawBorder(g, r, Color.Black, ButtonBorderStyle.Solid)
        End If
    End Sub

    ''' <summary>
    ''' Draws a TabControl's tab strip. Inactive tabs are drawn from last to first and the selected
    ''' tab last, so it overlaps its neighbours. With no tab selected, only the other tabs are
    ''' drawn.
    ''' </summary>
    Private Shared Sub printTabControl(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.TabControl = widget
        Dim mid As Rectangle

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim outerRect As Rectangle = widgetRect

        g.FillRectangle(New SolidBrush(c.BackColor), outerRect.Left, outerRect.Top, outerRect.Width, outerRect.Height)

        Dim i, tabCount As Integer
        Dim innerRect As Rectangle
        Dim tp As TabPage

        tabCount = c.TabPages.Count
        For i = tabCount - 1 To 0 Step -1
            tp = c.TabPages.Item(i)

            If (Not c.SelectedTab Is tp) Then
                innerRect = c.GetTabRect(i)

                ' Tab rectangles from GetTabRect are relative to the control, so they are moved to
                ' form coordinates; the width is combined through PD_WinFormTools.min with the
                ' room left up to the control's right edge.
                widgetRect = New Rectangle( _
                    outerRect.Left + innerRect.Left, _
                    outerRect.Top + innerRect.Top, _
                    PD_WinFormTools.min(innerRect.Width, outerRect.Right - outerRect.Left - innerRect.Left + 1), _
                    innerRect.Height)
                innerRect = widgetRect

                ' The clip is the tab rectangle grown by 1 px on every side, while the button
                ' below starts 4 px above the tab and ends 6 px below it, so its top and bottom
                ' edges fall outside the clip and only its face and side edges show.
                mid = intersectParentRect( _
                    tp, _
                    form, _
                    New Rectangle(innerRect.Left - 1, innerRect.Top - 1, innerRect.Width + 2, innerRect.Height + 2))
                g.SetClip(mid)

                widgetRect = New Rectangle(innerRect.Left, innerRect.Top - 4, innerRect.Width, innerRect.Height + 10)
                ControlPaint.DrawButton( _
                    g, _
                    widgetRect, _
                    ButtonState.Normal)
                g.DrawString( _
                    tp.Text, _
                    c.Font, _
                    New System.Drawing.SolidBrush(c.ForeColor), _
                    innerRect.Left + 2, innerRect.Top + 2, _
                    New System.Drawing.StringFormat())
            End If
        Next

        'Now, render the active tab so it overlaps the inactive tabs
        If (c.SelectedIndex < 0) Then
            g.ResetClip()
            Return
        End If
        tp = c.TabPages(c.SelectedIndex)
        innerRect = c.GetTabRect(c.SelectedIndex)

        widgetRect = New Rectangle( _
            outerRect.Left + innerRect.Left, _
            outerRect.Top + innerRect.Top, _
            PD_WinFormTools.min(innerRect.Width, outerRect.Right - outerRect.Left - innerRect.Left + 1), _
            innerRect.Height)
        innerRect = widgetRect

        mid = intersectParentRect( _
            tp, _
            form, _
            New Rectangle(innerRect.Left - 1, innerRect.Top - 1, innerRect.Width + 2, innerRect.Height + 2))
        g.SetClip(mid)

        widgetRect = New Rectangle(innerRect.Left, innerRect.Top - 4, innerRect.Width, innerRect.Height + 10)
        ControlPaint.DrawButton( _
            g, _
            widgetRect, _
            ButtonState.Normal)
        g.DrawString(tp.Text, _
            c.Font, _
            New System.Drawing.SolidBrush(c.ForeColor), _
            innerRect.Left + 2, innerRect.Top + 2, _
            New System.Drawing.StringFormat())
        g.ResetClip()
    End Sub

    ''' <summary>
    ''' Draws the page area of a TabPage, but only for the page selected in its parent TabControl,
    ''' so pages that are not shown leave nothing behind. A raised button is drawn first from the
    ''' TabControl's left edge at the page's top and size, then the page's own bounds are filled
    ''' with BackColor over it and its background image is tiled, clipped to the page.
    ''' </summary>
    Private Shared Sub printTabPage(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.TabPage = widget
        Dim mid As Rectangle
        ' The parent is read as a TabControl; a page without a parent draws nothing.
        Dim tabCon As System.Windows.Forms.TabControl = c.Parent()

        If (IsNothing(tabCon)) Then Exit Sub

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim outerRect As Rectangle = widgetRect

        widgetPointToFormPoint(tabCon.Parent, form, tabCon.Left, tabCon.Top, formX, formY)
        widgetRect = New Rectangle(formX, formY, tabCon.Width, tabCon.Height)
        Dim parentRect As Rectangle = widgetRect

        If Not (tabCon.SelectedTab Is c) Then Exit Sub

        Dim tabRect As Rectangle = tabCon.GetTabRect(0)
        widgetRect = New Rectangle(parentRect.Left + tabRect.Left, parentRect.Top + tabRect.Top, tabRect.Width, tabRect.Height)
        tabRect = widgetRect

        ControlPaint.DrawButton(g, New Rectangle(parentRect.Left, outerRect.Top, outerRect.Width, outerRect.Height), ButtonState.Normal)

        g.FillRectangle(New SolidBrush(c.BackColor), outerRect)

        If (Not IsNothing(c.BackgroundImage)) Then
            mid = intersectParentRect(c, form, outerRect)
            g.SetClip(mid)

            drawTiledImage(g, outerRect, c.BackgroundImage)

            g.ResetClip()
        End If


        If (c.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
            ControlPaint.DrawBorder(g, outerRect, Color.Black, ButtonBorderStyle.Solid)
        End If
    End Sub

    ''' <summary>
    ''' Draws a TextBox's text line by line, after splitting it with
    ''' PD_NetLayer.NetLayer.splitString, which returns the line count and fills linesOfText.
    ''' Multiline boxes draw lines from 2 px below the top, one measured 'A' height apart, until the
    ''' lines end or the next would start at the bottom, wrapping long lines when WordWrap is set;
    ''' single-line boxes draw only the first line, centred vertically. A PasswordChar replaces
    ''' every character of a line with itself, keeping the line's length.
    ''' </summary>
    Private Shared Sub printTextBox(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.TextBox = widget
        Dim mid As Rectangle

        ' strH, the height of 'A' in the control's font, is the pitch for every line whatever the
        ' text contains.
        Dim strH As Single = g.MeasureString("A", c.Font).Height

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim r As Rectangle = widgetRect

        If (c.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D) Then
            ControlPaint.DrawButton(g, r.Left, r.Top, r.Width - 5, r.Height - 5, ButtonState.Pushed)

            g.FillRectangle(New System.Drawing.SolidBrush(c.BackColor), r.Left + 2, r.Top + 2, r.Width - 4, r.Height - 4)
        Else
            g.FillRectangle(New System.Drawing.SolidBrush(c.BackColor), r.Left, r.Top, r.Width, r.Height)
        End If

        mid = intersectParentRect(c, form, r)
        g.SetClip(mid)

        'The control does not have a "GetLines()" command, but the splitString function in NetLayer will do nicely

        'If the control has multiple lines of text, print each one until we reach the bottom of the control.
        ' Optionally word-wrap.
        Dim linesOfText() As String
        Dim numLines As Integer = PD_NetLayer.NetLayer.splitString(c.Text, linesOfText)
        ' With no lines there is nothing to draw, so the clip is cleared and the routine returns.
        If (numLines = 0) Then
            g.ResetClip()
            Exit Sub
        End If

        Dim y As Integer = r.Top + 2
        Dim curLine As Integer
        Dim curLineText As String
        Dim curStr As String
        Dim nextStrPos As Integer
        Dim wrapDone As Boolean

        If (c.Multiline = True) Then
            curLine = 0
            While ((curLine < numLines) And (y < r.Bottom))
                ' A PasswordChar equal to Nothing, the character with code 0, means no masking.
                If (c.PasswordChar = Nothing) Then
                    curLineText = linesOfText(curLine)
                Else
                    curLineText = New String(c.PasswordChar, linesOfText(curLine).Length())
                End If

                'If word-wrap is active, we need to parse the string to see if it needs to be wrapped to new lines
                If (c.WordWrap = True) Then
                    ' Same fit test as getDispTextBoxStr: start 2 px in from the left, add the
                    ' measured width and the value from PD_WinFormTools.countSpaces, and stay at
                    ' most 10 px short of the right edge. A line that fits is drawn in one piece.
                    Dim str As Single = r.Left + 2 + g.MeasureString(curLineText, c.Font).Width + PD_WinFormTools.countSpaces(curLineText)
                    If (str <= (r.Right - 10)) Then
                        'This line will fit
                        drawTextBoxString(g, form, c, curLineText, y)
                    Else
                        'This line must be wrapped
                        wrapDone = False
                        ' Wrapping draws one screen line at a time from the start of what is left,
                        ' each strH further down, and stops once the rest has been drawn or the
                        ' next screen line would reach the bottom edge; after it, y advances once
                        ' more for the next source line.
                        While Not (wrapDone)
                            getDispTextBoxStr(g, form, curLineText, c, curStr, nextStrPos)
                            drawTextBoxString(g, form, c, curStr, y)

                            If (nextStrPos >= curLineText.Length) Then
                                wrapDone = True
                            ElseIf (y + strH >= r.Bottom) Then
                                wrapDone = True
                            Else
                                y = y + strH
                                curLineText = curLineText.Substring(nextStrPos)
                            End If
                        End While
                    End If
                Else
                    drawTextBoxString(g, form, c, curLineText, y)
                End If

                curLine = curLine + 1
                y = y + strH
            End While
        ElseIf (numLines > 0) Then
            If (c.PasswordChar = Nothing) Then
                curLineText = linesOfText(0)
            Else
                curLineText = New String(c.PasswordChar, linesOfText(0).Length())
            End If

            ' The single visible line is centred: top + height / 2 - strH / 2, rounded to an
            ' Integer.
            drawTextBoxString(g, form, c, curLineText, r.Top + (r.Height / 2) - (strH / 2))
        End If

        g.ResetClip()

        If (c.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
            ControlPaint.DrawBorder(g, r, Color.Black, ButtonBorderStyle.Solid)
        End If
    End Sub

    ''' <summary>
    ''' Draws one level of tree nodes and, for expanded nodes, their children by recursion. yPos is
    ''' the vertical centre of the current row and grows by nodeHeight for every drawn node,
    ''' descendants included, because it is passed ByRef through the recursion; xPos is this level's
    ''' left position and is indented before and restored after each recursive call. Nodes are drawn
    ''' until the collection ends or yPos reaches the widget's bottom, and the vertical dotted line
    ''' and expand boxes come after the nodes, the boxes last so they sit over the lines.
    ''' </summary>
    Private Shared Sub printTreeNodeCollection(ByVal tv As System.Windows.Forms.TreeView, ByVal tc As System.Windows.Forms.TreeNodeCollection, ByVal parentNode As System.Windows.Forms.TreeNode, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics, ByVal widgetRect As System.Drawing.Rectangle, ByVal nodeWidth As Integer, ByVal nodeHeight As Integer, ByRef xPos As Integer, ByRef yPos As Integer)

        If (IsNothing(tv)) Then Return
        If (IsNothing(tc)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return
        If (IsNothing(widgetRect)) Then Return

        If (tc.Count = 0) Then Exit Sub
        If (yPos >= widgetRect.Bottom) Then Exit Sub
        Dim dispBuffer As Integer
        Dim nodeArray() As TREEVIEW_NODE
        Dim realNodeSize As Integer
        Dim count As Integer = 0
        Dim imgWidth, imgXCenter As Integer
        Dim parentIdx, rowNum As Integer
        Dim textCount As Integer = tc.Count
        Dim clipRect As Rectangle
        ' topLimit and botLimit become the centres of the first and last rows and bound the
        ' vertical line; if space runs out before the last node, botLimit keeps the widget's
        ' bottom minus 1, so the line runs to the edge.
        Dim topLimit As Integer = widgetRect.Top + 1
        Dim botLimit As Integer = widgetRect.Bottom - 1
        Dim lineYTop, lineYBottom As Integer
        Dim imgXPos, imgYPos, lineStart, lineTop1, lineBottom1 As Integer
        Dim imgIdx As Integer


        'get Text settings
        '-------------------------------------------------------------------------
        imgWidth = nodeWidth / 2
        imgXCenter = imgWidth / 2
        ' Text is drawn half the font height above yPos, centring it on the row.
        realNodeSize = tv.Font.Height / 2
        rowNum = tv.ItemHeight / 2
        Dim textBrush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(tv.ForeColor)
        Dim pen1 As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Gray)
        pen1.DashStyle = Drawing.Drawing2D.DashStyle.Dot ' Dotted
        Dim sp1 As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Gray)
        Dim fillBrush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(tv.BackColor)

        While (yPos < widgetRect.Bottom And count < textCount)
            If (count = 0) Then
                topLimit = yPos
            End If
            If (count = textCount - 1) Then
                botLimit = yPos
            End If

            If (tv.CheckBoxes) Then
                dispBuffer = tv.Font.Height / 2 + 4
            Else
                dispBuffer = 0
            End If

            'If the treeview control is set to show both root lines and normal lines, draw in lines.
            If (tv.ShowRootLines = True And tv.ShowLines = True) Then
                ' Each node gets a dotted horizontal line from xPos, lineStart long, half the font
                ' height plus 4 px; when lines are off lineStart stays 0, which also puts images
                ' right at xPos.
                If IsNothing(tv.ImageList) Then
                    lineStart = tv.Font.Height / 2 + 4
                Else
                    lineStart = tv.Font.Height / 2 + 4
                End If
                g.DrawLine(pen1, xPos, yPos, xPos + lineStart, yPos)
            End If

            'when no imagelist is attached, the default bullet size is equal to the width of a default checkbox
            ' + 2 pixel gap on either side
            If (IsNothing(tv.ImageList)) Then
                ' Without an ImageList text starts half the font height plus 4 px right of xPos;
                ' with one it starts after the line, the image width and a 4-px gap. The image is
                ' centred vertically on yPos, and a negative ImageIndex falls back to image 0.
                imgXPos = tv.Font.Height / 2 + 4
            Else
                imgIdx = tc(count).ImageIndex
                If (imgIdx < 0) Then imgIdx = 0
                If (imgIdx < tv.ImageList.Images.Count) Then
                    imgYPos = tv.ImageList.ImageSize.Height / 2
                    g.DrawImage(tv.ImageList.Images(imgIdx), xPos + lineStart, yPos - imgYPos)
                End If

                imgXPos = lineStart + tv.ImageList.ImageSize.Width + 4
            End If

            ' The text's clip is the row's band, nodeHeight tall around yPos and cut at the
            ' widget's top and bottom.
            lineYTop = yPos - (nodeHeight / 2)
            If (lineYTop < widgetRect.Top) Then lineYTop = widgetRect.Top
            lineYBottom = yPos + (nodeHeight / 2)
            If (lineYBottom > widgetRect.Bottom) Then lineYBottom = widgetRect.Bottom

            clipRect = intersectParentRect(tv, form, New Rectangle(widgetRect.Left, lineYTop, widgetRect.Width, lineYBottom - lineYTop + 1))
            g.SetClip(clipRect)

            g.DrawString(tc(count).Text, tv.Font, textBrush, xPos + imgXPos, yPos - realNodeSize, New System.Drawing.StringFormat())

            clipRect = intersectParentRect(tv, form, New Rectangle(widgetRect.Left, widgetRect.Top, widgetRect.Width, widgetRect.Height))
            g.SetClip(clipRect)

            ' Nodes with children are remembered for an expand box when both ShowRootLines and
            ' ShowPlusMinus are set; the box will be centred at xPos on the row's centre, on the
            ' vertical line of this level.
            If ((tv.ShowRootLines = True) And (tv.ShowPlusMinus = True) And (tc(count).Nodes.Count > 0)) Then
                'add coords to nodearray  
                ReDim Preserve nodeArray(0 To parentIdx + 1)
                nodeArray(parentIdx).x = xPos
                nodeArray(parentIdx).y = yPos
                nodeArray(parentIdx).expanded = tc(count).IsExpanded
                '-------------------------------------------------------------------------

                parentIdx = parentIdx + 1
            End If

            yPos = yPos + nodeHeight
            ' Children are drawn only while there is room below and only for expanded nodes. The
            ' indent is the font height plus 4 px without an ImageList, or lineStart plus half the
            ' image width with one; the same amount is taken off after the call, so siblings keep
            ' this level's xPos.
            If (yPos < widgetRect.Bottom) Then
                If (tc(count).IsExpanded()) Then
                    If (tc(count).Nodes.Count > 0) Then
                        'child nodes are indented, so add an indent to xPos before recursing into them
                        If (IsNothing(tv.ImageList)) Then
                            xPos = xPos + tv.Font.Height + 4
                        Else
                            xPos = xPos + lineStart + tv.ImageList.ImageSize.Width / 2
                        End If

                        printTreeNodeCollection(tv, tc(count).Nodes, tc(count), form, g, widgetRect, nodeWidth, nodeHeight, xPos, yPos)

                        'be sure to remove these indents after the recursion
                        If (IsNothing(tv.ImageList)) Then
                            xPos = xPos - tv.Font.Height - 4
                        Else
                            xPos = xPos - lineStart - tv.ImageList.ImageSize.Width / 2
                        End If
                    End If
                End If
            End If

            count = count + 1
        End While

        'Draw root lines
        If (tv.ShowRootLines = True And tv.ShowLines = True) Then
            If Not (IsNothing(parentNode)) Then
                ' A child level's line starts half a row higher, at the border between the
                ' parent's row and the first child's row.
                topLimit = topLimit - nodeHeight / 2
            End If
            g.DrawLine(pen1, xPos, topLimit, xPos, botLimit)
        End If

        'Draw the plus/minus signs, if applicable
        If (IsNothing(tv.ImageList)) Then
            ' Box size is half the font height without an ImageList or half of nodeWidth with one,
            ' kept within 8..16 px, with imgXCenter its half.
            imgWidth = tv.Font.Height / 2
        Else
            imgWidth = nodeWidth / 2
        End If
        imgXCenter = imgWidth / 2
        If (imgWidth < 8) Then
            imgWidth = 8
            imgXCenter = 4
        ElseIf (imgWidth > 16) Then
            imgWidth = 16
            imgXCenter = 8
        End If

        Dim idx As Integer
        For idx = 0 To parentIdx - 1
            Dim x1, y1, x2, x3 As Integer
            x1 = nodeArray(idx).x - imgXCenter
            y1 = nodeArray(idx).y - imgXCenter

            Dim rect As Rectangle
            rect = New Rectangle(x1, y1, imgWidth, imgWidth) 'Draw control allign needs square
            clipRect = rect

            g.FillRectangle(fillBrush, clipRect)
            g.DrawRectangle(sp1, clipRect)

            ' Boxes larger than 8 px keep their sign 3 px in from each side, while an 8-px box
            ' draws it edge to edge; the horizontal stroke is always drawn, and a collapsed node
            ' adds the vertical one to make a plus.
            If (imgWidth > 8) Then
                x2 = x1 + 3
                x3 = x1 + imgWidth - 3
                lineTop1 = y1 + 3
                lineBottom1 = y1 + imgWidth - 3
            Else
                x2 = x1
                x3 = x1 + imgWidth
                lineTop1 = y1
                lineBottom1 = y1 + imgWidth
            End If
            g.DrawLine(sp1, x2, y1 + imgXCenter, x3, y1 + imgXCenter)
            If (nodeArray(idx).expanded = False) Then
                g.DrawLine(sp1, x1 + imgXCenter, lineTop1, x1 + imgXCenter, lineBottom1)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Draws one level of a TreeView like printTreeNodeCollection but takes every row's position
    ''' from the node's own Bounds rather than a running yPos, so the recursive calls share no
    ''' position state; each node also gets a black rectangle around its bounds. Lines and expand
    ''' boxes sit left of the first node's x: ItemHeight + 2 px left of it without an ImageList, or
    ''' that far left of the image, which itself sits image width + 14 px left of the text.
    ''' </summary>
    Private Shared Sub printTreeNodeCollection2(ByVal tv As System.Windows.Forms.TreeView, ByVal tc As System.Windows.Forms.TreeNodeCollection, ByVal parentNode As System.Windows.Forms.TreeNode, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics, ByVal widgetRect As System.Drawing.Rectangle, ByVal nodeHeight As Integer, ByVal expandBoxSize As Integer)

        If (IsNothing(tv)) Then Return
        If (IsNothing(tc)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return
        If (IsNothing(widgetRect)) Then Return

        Dim treeCount As Integer = tc.Count
        If (treeCount = 0) Then Exit Sub

        Dim count As Integer = 0
        Dim nodeRect, clipRect As Rectangle
        Dim gapSize As Integer
        Dim xPlus As Integer
        Dim drawX As Integer
        Dim nodeArray() As TREEVIEW_NODE
        Dim arrayCount As Integer
        Dim imgIdx As Integer


        '-------------------------------------------------------------------------

        'get Text settings
        Dim currentNodeXPosition, realNodeSize As Integer
        Dim y As Integer
        Dim rectPlus As Rectangle
        Dim node As TreeNode
        Dim i As Integer


        Dim topLimit As Integer = widgetRect.Top + 1
        Dim botLimit As Integer = widgetRect.Bottom - 1
        realNodeSize = tv.Font.Height / 2
        Dim nodeBrush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(tv.ForeColor)

        Dim pen1 As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Gray)
        pen1.DashStyle = Drawing.Drawing2D.DashStyle.Dot ' Dotted
        Dim sp1 As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Gray)
        Dim fillBrush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(tv.BackColor)

        'get the first node on the treeview
        '-------------------------------------------------------------------------
        node = tc.Item(0)
        nodeRect = node.Bounds
        currentNodeXPosition = widgetRect.Left + nodeRect.Left
        Dim lineRightPos As Integer
        If (IsNothing(tv.ImageList)) Then
            lineRightPos = currentNodeXPosition - tv.ItemHeight - 2
            drawX = currentNodeXPosition
        Else
            xPlus = currentNodeXPosition - tv.ImageList.ImageSize.Width - 14
            drawX = xPlus
            lineRightPos = xPlus - tv.ItemHeight - 2
        End If

        ' The loop test reads nodeRect from the previous pass, or from the first node before the
        ' loop starts.
        While (nodeRect.Top < widgetRect.Bottom And count < treeCount)
            node = tc.Item(count)
            nodeRect = node.Bounds

            realNodeSize = nodeRect.Height / 2

            y = widgetRect.Top + nodeRect.Top
            g.DrawRectangle(Pens.Black, New Rectangle(currentNodeXPosition, y, nodeRect.Width, nodeRect.Height))

            If (count = 0) Then
                topLimit = y + realNodeSize
            End If
            If (count = treeCount - 1) Then
                botLimit = y + realNodeSize
            End If

            If (tv.ShowRootLines = True And tv.ShowLines = True) Then
                g.DrawLine(pen1, lineRightPos, y + realNodeSize, drawX, y + realNodeSize)
            End If
            If Not (IsNothing(tv.ImageList)) Then
                imgIdx = tc.Item(count).ImageIndex
                If (imgIdx < 0) Then imgIdx = 0
                If (imgIdx < tv.ImageList.Images.Count) Then
                    g.DrawImage(tv.ImageList.Images(imgIdx), xPlus, y)
                End If
            End If

            clipRect = intersectParentRect(tv, form, New Rectangle(widgetRect.Left, y, widgetRect.Width, nodeRect.Height))
            g.SetClip(clipRect)

            ' Text is centred vertically in the node's bounds: a 20-px row and a 13-px font put it
            ' 3.5 px down, so with y = 10 the value 13.5 is stored as 14.
            gapSize = y + (nodeRect.Height - tv.Font.Height) / 2
            g.DrawString(tc.Item(count).Text, tv.Font, nodeBrush, currentNodeXPosition, gapSize, New System.Drawing.StringFormat())

            clipRect = intersectParentRect(tv, form, New Rectangle(widgetRect.Left, widgetRect.Top, widgetRect.Width, widgetRect.Height))
            g.SetClip(clipRect)

            If ((tv.ShowRootLines = True) And (tv.ShowPlusMinus = True) And (tc.Item(count).Nodes.Count > 0)) Then
                'add coords to nodearray
                '-------------------------------------------------------------------------
                ReDim Preserve nodeArray(0 To arrayCount + 1)
                nodeArray(arrayCount).x = lineRightPos
                nodeArray(arrayCount).y = y + realNodeSize
                nodeArray(arrayCount).expanded = tc.Item(count).IsExpanded
                arrayCount = arrayCount + 1
            End If

            If (y < widgetRect.Bottom) Then
                If ((tc.Item(count).IsExpanded) = True) Then
                    If ((tc.Item(count).Nodes.Count > 0)) Then
                        ' Child rows take their positions from their own Bounds, so nothing needs
                        ' to be passed back to this level.
                        printTreeNodeCollection2(tv, tc.Item(count).Nodes, tc(count), form, g, widgetRect, nodeHeight, expandBoxSize)
                    End If
                End If
            End If

            count = count + 1
        End While

        'Draw the root line, if applicable
        If ((tv.ShowRootLines = True) And (tv.ShowLines = True)) Then
            ' A child level's line starts half a row above its first node's centre.
            If Not (IsNothing(parentNode)) Then
                topLimit = topLimit - nodeHeight / 2
            End If
            g.DrawLine(pen1, lineRightPos, topLimit, lineRightPos, botLimit)
        End If

        ' Expand boxes use the size the caller passes, with the same 3-px inset rule and plus or
        ' minus strokes as printTreeNodeCollection.
        Dim expandWidth As Integer = expandBoxSize
        Dim expandXCenter As Integer = expandWidth / 2

        ' Now draw all our little collapse/expand boxes in
        For i = 0 To arrayCount - 1
            Dim x1, y1, x2, x3 As Integer

            x1 = nodeArray(i).x - expandXCenter
            y1 = nodeArray(i).y - expandXCenter
            nodeRect = New Rectangle(x1, y1, expandWidth, expandWidth)
            rectPlus = nodeRect
            g.FillRectangle(fillBrush, rectPlus)
            g.DrawRectangle(sp1, rectPlus)

            If (expandWidth > 8) Then
                x2 = x1 + 3
                x3 = x1 + expandWidth - 3
                topLimit = y1 + 3
                botLimit = y1 + expandWidth - 3
            Else
                x2 = x1
                x3 = x1 + expandWidth
                topLimit = y1
                botLimit = y1 + expandWidth
            End If
            g.DrawLine(sp1, x2, y1 + expandXCenter, x3, y1 + expandXCenter)
            If (nodeArray(i).expanded = False) Then
                g.DrawLine(sp1, x1 + expandXCenter, topLimit, x1 + expandXCenter, botLimit)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Draws a TrackBar's channel, ticks and thumb. A translation is applied first so the code can
    ''' use the control's own Left, Top and Bottom and still land in form coordinates, and it is
    ''' reversed at the end. The channel is the control's length less 10 px at each end, split into
    ''' tickCount equal sections, and the thumb is placed along it in proportion to Value.
    ''' </summary>
    Private Shared Sub printTrackBar(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.TrackBar = widget
        Dim formX, formY As Integer
        Dim fullH As Integer

        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)
        ' Drawing below uses the control's Left, Top and Bottom; this translation maps them to
        ' form coordinates.
        Dim offX As Integer = formX - c.Left
        Dim offY As Integer = formY - c.Top
        g.TranslateTransform(offX, offY)
        formX = c.Left
        formY = c.Top

        If (c.Orientation = System.Windows.Forms.Orientation.Horizontal) Then
            ' fullH is the channel length for either orientation: the length along the bar less 20
            ' px.
            fullH = c.Width - 20
        Else
            fullH = c.Height - 20
        End If
        ' tickCount is the range over TickFrequency and sectionWidth the channel length over
        ' tickCount, both at least 1 and rounded; fullH is then cut to a whole number of sections.
        ' A 104-px control with range 10 and frequency 1 gives fullH 84, tickCount 10,
        ' sectionWidth 8 (8.4 rounded) and an 80-px channel.
        Dim pixelsPerTick As Integer = c.TickFrequency
        If (pixelsPerTick < 1) Then pixelsPerTick = 1
        Dim totalTicks As Integer = c.Maximum - c.Minimum
        If (totalTicks < 1) Then totalTicks = 1
        Dim tickCount As Integer = totalTicks / pixelsPerTick
        If (tickCount < 1) Then tickCount = 1
        Dim sectionWidth As Integer = fullH / tickCount
        fullH = tickCount * sectionWidth

        ' markerPos is Value's share of the channel, clamped to its ends: Value 5 in 0..10 on the
        ' 80-px channel gives 40. The 10-px thumb starts at markerPos + 5, so its centre lies over
        ' the tick markerPos px along the channel.
        Dim markerPos As Integer = ((c.Value - c.Minimum) * fullH) / totalTicks
        If (markerPos < 0) Then
            markerPos = 0
        ElseIf (markerPos > fullH) Then
            markerPos = fullH
        End If

        Dim i As Integer

        Dim fillRect As Rectangle
        Dim posMark1, posMark2 As Integer
        Dim posMark As Integer
        Dim tmpLeft As Integer

        Dim st, bt, lim, tm As Integer

        If (c.Orientation = System.Windows.Forms.Orientation.Horizontal) Then
            '*********
            'HORIZONTAL
            '*********
            'Fill in tick marks as required
            Select Case c.TickStyle
                ' Both puts tick rows above and below the channel with a rectangular thumb between
                ' them; the other styles draw one tick row, or none, and a pointed thumb from a
                ' polygon.
                Case System.Windows.Forms.TickStyle.Both

                    posMark1 = c.Top + 11.5 - 4
                    posMark2 = c.Top + 23 - 2
                    posMark = c.Top + 34.5

                    'First off, paint over any selections, highlights, etc.
                    fillRect = New Rectangle(formX, formY, fullH + 20, c.Height)

                    ' The fill covers the channel length plus its 10-px margins and the control's
                    ' whole height.
                    g.FillRectangle(New SolidBrush(c.BackColor), fillRect)

                    'Paint the TrackBar standard white background
                    g.FillRectangle(New SolidBrush(Color.White), New Rectangle(c.Left + 10, posMark2 - 2, fullH, 5))
                    g.DrawRectangle(New Pen(Color.FromName("Control")), New Rectangle(c.Left + 10, posMark2 - 2, fullH, 5))
                    g.DrawLine(Pens.Black, c.Left + 10 + 1, posMark2, c.Left + fullH + 5 + 1, posMark2)

                    ' tickCount + 1 ticks are drawn, so both ends of the channel get one.
                    For i = 0 To tickCount
                        tmpLeft = c.Left + 10 + i * sectionWidth
                        g.DrawLine(Pens.Black, tmpLeft, posMark1, tmpLeft, posMark1 + 4)
                        g.DrawLine(Pens.Black, tmpLeft, posMark, tmpLeft, posMark + 4)
                    Next i

                    'Draw the tick mark
                    st = posMark1 + 4
                    bt = posMark - 4
                    g.FillRectangle(New SolidBrush(Color.FromName("Control")), c.Left + markerPos + 5, st, 10, bt - st + 1)
                    g.DrawRectangle(Pens.White, c.Left + markerPos + 5, st, 10, bt - st + 1)
                    g.DrawLine(Pens.Black, c.Left + markerPos + 10 + 5, st, c.Left + markerPos + 10 + 5, bt)
                    g.DrawLine(Pens.Black, c.Left + markerPos + 5, bt, c.Left + markerPos + 10 + 5, bt)

                Case System.Windows.Forms.TickStyle.BottomRight

                    ' Fractional offsets are rounded when stored, halves to even, so the result
                    ' depends on Top: Top 20 gives 31.5, stored as 32, and Top 21 gives 32.5, also
                    ' stored as 32.
                    posMark2 = c.Top + 11.5
                    posMark1 = c.Top + 23

                    'First off, paint over any selections, highlights, etc.
                    fillRect = New Rectangle(formX, formY, fullH + 20, c.Height)

                    g.FillRectangle(New SolidBrush(c.BackColor), fillRect)

                    'Paint the TrackBar standard white background
                    g.FillRectangle(New SolidBrush(Color.White), New Rectangle(c.Left + 10, posMark2 - 2, fullH, 5))
                    g.DrawRectangle(New Pen(Color.FromName("Control")), New Rectangle(c.Left + 10, posMark2 - 2, fullH, 5))
                    g.DrawLine(Pens.Black, c.Left + 10 + 1, posMark2, c.Left + fullH + 5 + 1, posMark2)

                    For i = 0 To tickCount
                        tmpLeft = c.Left + 10 + i * sectionWidth
                        g.DrawLine(Pens.Black, tmpLeft, posMark1, tmpLeft, posMark1 + 4)
                    Next

                    'Draw the tick mark
                    Dim trckPts() As Point
                    ReDim trckPts(0 To 6)
                    ' The thumb points down towards the tick row: points 0 and 1 are its top
                    ' corners, 2 and 4 the lower ends of its sides and 3 the tip; white upper-left
                    ' edges and black lower-right edges give it a raised look.
                    trckPts(0).X = c.Left + markerPos + 5
                    trckPts(0).Y = c.Top + 2
                    trckPts(1).X = c.Left + markerPos + 10 + 5
                    trckPts(1).Y = c.Top + 2
                    trckPts(2).X = c.Left + markerPos + 10 + 5
                    trckPts(2).Y = (posMark1 + posMark2) / 2
                    trckPts(3).X = c.Left + markerPos + 10
                    trckPts(3).Y = posMark1 - 2
                    trckPts(4).X = c.Left + markerPos + 5
                    trckPts(4).Y = (posMark1 + posMark2) / 2
                    trckPts(5).X = c.Left + markerPos + 5
                    trckPts(5).Y = c.Top + 2

                    g.FillPolygon(New SolidBrush(Color.FromName("Control")), trckPts)
                    g.DrawLine(Pens.White, trckPts(0).X, trckPts(0).Y, trckPts(1).X, trckPts(1).Y)
                    g.DrawLine(Pens.White, trckPts(3).X, trckPts(3).Y, trckPts(4).X, trckPts(4).Y)
                    g.DrawLine(Pens.White, trckPts(4).X, trckPts(4).Y, trckPts(5).X, trckPts(5).Y)
                    g.DrawLine(Pens.Black, trckPts(1).X, trckPts(1).Y, trckPts(2).X, trckPts(2).Y)
                    g.DrawLine(Pens.Black, trckPts(2).X, trckPts(2).Y, trckPts(3).X, trckPts(3).Y)

                Case System.Windows.Forms.TickStyle.TopLeft
                    posMark1 = c.Top + 11.5 - 4
                    posMark2 = c.Top + 23

                    'First off, paint over any selections, highlights, etc.
                    fillRect = New Rectangle(formX, formY, fullH + 20, c.Height)

                    g.FillRectangle(New SolidBrush(c.BackColor), fillRect)

                    'Paint the TrackBar standard white background
                    g.FillRectangle(New SolidBrush(Color.White), New Rectangle(c.Left + 10, posMark2 - 2, fullH, 5))
                    g.DrawRectangle(New Pen(Color.FromName("Control")), New Rectangle(c.Left + 10, posMark2 - 2, fullH, 5))
                    g.DrawLine(Pens.Black, c.Left + 10 + 1, posMark2, c.Left + fullH + 5 + 1, posMark2)

                    For i = 0 To tickCount
                        tmpLeft = c.Left + 10 + i * sectionWidth
                        g.DrawLine(Pens.Black, tmpLeft, posMark1, tmpLeft, posMark1 + 4)
                    Next

                    'Draw the tick mark
                    Dim TrckPts() As Point
                    ReDim TrckPts(0 To 6)
                    ' For TopLeft the shape is flipped: its flat side lies 9 px below the channel
                    ' line and the tip points up at the ticks.
                    TrckPts(0).X = c.Left + markerPos + 5
                    TrckPts(0).Y = posMark2 + 9
                    TrckPts(1).X = c.Left + markerPos + 10 + 5
                    TrckPts(1).Y = posMark2 + 9
                    TrckPts(2).X = c.Left + markerPos + 10 + 5
                    TrckPts(2).Y = (posMark1 + posMark2) / 2 + 4
                    TrckPts(3).X = c.Left + markerPos + 10
                    TrckPts(3).Y = posMark1 + 4
                    TrckPts(4).X = c.Left + markerPos + 5
                    TrckPts(4).Y = (posMark1 + posMark2) / 2 + 4
                    TrckPts(5).X = c.Left + markerPos + 5
                    TrckPts(5).Y = posMark2 + 9
                    g.FillPolygon(New SolidBrush(Color.FromName("Control")), TrckPts)
                    g.DrawLine(Pens.White, TrckPts(3).X, TrckPts(3).Y, TrckPts(4).X, TrckPts(4).Y)
                    g.DrawLine(Pens.White, TrckPts(4).X, TrckPts(4).Y, TrckPts(5).X, TrckPts(5).Y)
                    g.DrawLine(Pens.Black, TrckPts(0).X, TrckPts(0).Y, TrckPts(1).X, TrckPts(1).Y)
                    g.DrawLine(Pens.Black, TrckPts(1).X, TrckPts(1).Y, TrckPts(2).X, TrckPts(2).Y)
                    g.DrawLine(Pens.Black, TrckPts(2).X, TrckPts(2).Y, TrckPts(3).X, TrckPts(3).Y)

                Case System.Windows.Forms.TickStyle.None
                    ' With no ticks the thumb has the same pointed shape and place as for
                    ' BottomRight.
                    posMark2 = c.Top + 11.5
                    posMark1 = c.Top + 23

                    'First off, paint over any selections, highlights, etc.
                    fillRect = New Rectangle(formX, formY, fullH + 20, c.Height)

                    g.FillRectangle(New SolidBrush(c.BackColor), fillRect)

                    'Paint the TrackBar standard white background
                    g.FillRectangle(New SolidBrush(Color.White), New Rectangle(c.Left + 10, posMark2 - 2, fullH, 5))
                    g.DrawRectangle(New Pen(Color.FromName("Control")), New Rectangle(c.Left + 10, posMark2 - 2, fullH, 5))
                    g.DrawLine(Pens.Black, c.Left + 10 + 1, posMark2, c.Left + fullH + 5 + 1, posMark2)

                    'Draw the tick mark
                    Dim TrckPts() As Point
                    ReDim TrckPts(0 To 6)
                    TrckPts(0).X = c.Left + markerPos + 5
                    TrckPts(0).Y = c.Top + 2
                    TrckPts(1).X = c.Left + markerPos + 10 + 5
                    TrckPts(1).Y = c.Top + 2
                    TrckPts(2).X = c.Left + markerPos + 10 + 5
                    TrckPts(2).Y = (posMark1 + posMark2) / 2
                    TrckPts(3).X = c.Left + markerPos + 10
                    TrckPts(3).Y = posMark1 - 2
                    TrckPts(4).X = c.Left + markerPos + 5
                    TrckPts(4).Y = (posMark1 + posMark2) / 2
                    TrckPts(5).X = c.Left + markerPos + 5
                    TrckPts(5).Y = c.Top + 2
                    g.FillPolygon(New SolidBrush(Color.FromName("Control")), TrckPts)
                    g.DrawLine(Pens.White, TrckPts(0).X, TrckPts(0).Y, TrckPts(1).X, TrckPts(1).Y)
                    g.DrawLine(Pens.White, TrckPts(3).X, TrckPts(3).Y, TrckPts(4).X, TrckPts(4).Y)
                    g.DrawLine(Pens.White, TrckPts(4).X, TrckPts(4).Y, TrckPts(5).X, TrckPts(5).Y)
                    g.DrawLine(Pens.Black, TrckPts(1).X, TrckPts(1).Y, TrckPts(2).X, TrckPts(2).Y)
                    g.DrawLine(Pens.Black, TrckPts(2).X, TrckPts(2).Y, TrckPts(3).X, TrckPts(3).Y)
            End Select

        Else
            '*********
            'VERTICAL
            '*********
            Select Case c.TickStyle
                ' Vertical tracks run from the bottom up: tick i sits i sections above Bottom - 10
                ' and the thumb is centred on Bottom - markerPos - 10, so larger values sit
                ' higher.
                Case System.Windows.Forms.TickStyle.Both

                    posMark1 = c.Left + 11.5 - 4
                    posMark2 = c.Left + 23
                    posMark = c.Left + 34.5

                    'First off, paint over any selections, highlights, etc.
                    fillRect = New Rectangle(formX, formY, c.Width, fullH + 20)

                    g.FillRectangle(New SolidBrush(c.BackColor), fillRect)

                    'Paint the TrackBar standard white background
                    g.FillRectangle(New SolidBrush(Color.White), New Rectangle(posMark2 - 2, c.Bottom - fullH - 10, 5, fullH))
                    g.DrawRectangle(New Pen(Color.FromName("Control")), New Rectangle(posMark2 - 2, c.Bottom - fullH - 10, 5, fullH))
                    g.DrawLine(Pens.Black, posMark2, c.Bottom - 10 - 1, posMark2, c.Bottom - fullH - 5 - 1)

                    For i = 0 To tickCount
                        Dim tmpTop As Integer
                        tmpTop = c.Bottom - 10 - i * sectionWidth
                        g.DrawLine(Pens.Black, posMark1, tmpTop, posMark1 + 4, tmpTop)
                        g.DrawLine(Pens.Black, posMark, tmpTop, posMark + 4, tmpTop)
                    Next i

                    'Draw the tick mark
                    lim = posMark1 + 6
                    tm = posMark + (-2)
                    g.FillRectangle(New SolidBrush(Color.FromName("Control")), lim, c.Bottom - markerPos - 10 - 5, tm - lim + 1, 10)
                    g.DrawRectangle(Pens.White, lim, c.Bottom - markerPos - 10 - 5, tm - lim + 1, 10)
                    g.DrawLine(Pens.Black, lim, c.Bottom - markerPos - 5, tm, c.Bottom - markerPos - 5)
                    g.DrawLine(Pens.Black, tm, c.Bottom - markerPos - 5, tm, c.Bottom - markerPos - 10 - 5)

                Case System.Windows.Forms.TickStyle.BottomRight
                    posMark2 = c.Left + 11.5
                    posMark1 = c.Left + 23

                    'First off, paint over any selections, highlights, etc.
                    fillRect = New Rectangle(formX, formY, c.Width, fullH + 20)

                    g.FillRectangle(New SolidBrush(c.BackColor), fillRect)

                    'Paint the TrackBar standard white background
                    g.FillRectangle(New SolidBrush(Color.White), New Rectangle(posMark2 - 2, c.Bottom - fullH - 10, 5, fullH))
                    g.DrawRectangle(New Pen(Color.FromName("Control")), New Rectangle(posMark2 - 2, c.Bottom - fullH - 10, 5, fullH))
                    g.DrawLine(Pens.Black, posMark2, c.Bottom - 10 - 1, posMark2, c.Bottom - fullH - 5 - 1)

                    For i = 0 To tickCount
                        Dim tmpTop As Integer
                        tmpTop = c.Bottom - 10 - i * sectionWidth
                        g.DrawLine(Pens.Black, posMark1, tmpTop, posMark1 + 4, tmpTop)
                    Next

                    'Draw the tick mark
                    Dim trckPts() As Point
                    ReDim trckPts(0 To 6)
                    ' The BottomRight thumb points right, with its flat side 2 px in from the
                    ' control's left edge.
                    trckPts(0).X = c.Left + 2
                    trckPts(0).Y = c.Bottom - markerPos - 5
                    trckPts(1).X = c.Left + 2
                    trckPts(1).Y = c.Bottom - markerPos - 10 - 5
                    trckPts(2).X = (posMark1 + posMark2) / 2
                    trckPts(2).Y = c.Bottom - markerPos - 10 - 5
                    trckPts(3).X = posMark1 - 2
                    trckPts(3).Y = c.Bottom - markerPos - 10
                    trckPts(4).X = (posMark1 + posMark2) / 2
                    trckPts(4).Y = c.Bottom - markerPos - 5
                    trckPts(5).X = c.Left + 2
                    trckPts(5).Y = c.Bottom - markerPos - 5
                    g.FillPolygon(New SolidBrush(Color.FromName("Control")), trckPts)
                    g.DrawLine(Pens.White, trckPts(0).X, trckPts(0).Y, trckPts(1).X, trckPts(1).Y)
                    g.DrawLine(Pens.White, trckPts(1).X, trckPts(1).Y, trckPts(2).X, trckPts(2).Y)
                    g.DrawLine(Pens.White, trckPts(2).X, trckPts(2).Y, trckPts(3).X, trckPts(3).Y)
                    g.DrawLine(Pens.Black, trckPts(3).X, trckPts(3).Y, trckPts(4).X, trckPts(4).Y)
                    g.DrawLine(Pens.Black, trckPts(4).X, trckPts(4).Y, trckPts(5).X, trckPts(5).Y)

                Case System.Windows.Forms.TickStyle.None
                    posMark2 = c.Left + 11.5
                    posMark1 = c.Left + 23

                    'First off, paint over any selections, highlights, etc.
                    fillRect = New Rectangle(formX, formY, c.Width, fullH + 20)

                    g.FillRectangle(New SolidBrush(c.BackColor), fillRect)

                    'Paint the TrackBar standard white background
                    g.FillRectangle(New SolidBrush(Color.White), New Rectangle(posMark2 - 2, c.Top + 10, 5, fullH))
                    g.DrawRectangle(New Pen(Color.FromName("Control")), New Rectangle(posMark2 - 2, c.Top + 10, 5, fullH))
                    g.DrawLine(Pens.Black, posMark2, c.Top + 10 + 1, posMark2, c.Top + fullH + 5 + 1)

                    'Draw the tick mark
                    Dim trckPts() As Point
                    ReDim trckPts(0 To 6)
                    trckPts(0).X = c.Left + 2
                    trckPts(0).Y = c.Bottom - markerPos - 5
                    trckPts(1).X = c.Left + 2
                    trckPts(1).Y = c.Bottom - markerPos - 10 - 5
                    trckPts(2).X = (posMark1 + posMark2) / 2
                    trckPts(2).Y = c.Bottom - markerPos - 10 - 5
                    trckPts(3).X = posMark1 - 2
                    trckPts(3).Y = c.Bottom - markerPos - 10
                    trckPts(4).X = (posMark1 + posMark2) / 2
                    trckPts(4).Y = c.Bottom - markerPos - 5
                    trckPts(5).X = c.Left + 2
                    trckPts(5).Y = c.Bottom - markerPos - 5
                    g.FillPolygon(New SolidBrush(Color.FromName("Control")), trckPts)
                    g.DrawLine(Pens.White, trckPts(0).X, trckPts(0).Y, trckPts(1).X, trckPts(1).Y)
                    g.DrawLine(Pens.White, trckPts(1).X, trckPts(1).Y, trckPts(2).X, trckPts(2).Y)
                    g.DrawLine(Pens.White, trckPts(2).X, trckPts(2).Y, trckPts(3).X, trckPts(3).Y)
                    g.DrawLine(Pens.Black, trckPts(3).X, trckPts(3).Y, trckPts(4).X, trckPts(4).Y)
                    g.DrawLine(Pens.Black, trckPts(4).X, trckPts(4).Y, trckPts(5).X, trckPts(5).Y)

                Case System.Windows.Forms.TickStyle.TopLeft

                    posMark1 = c.Left + 11.5 - 4
                    posMark2 = c.Left + 23

                    'First off, paint over any selections, highlights, etc.
                    fillRect = New Rectangle(formX, formY, c.Width, fullH + 20)

                    g.FillRectangle(New SolidBrush(c.BackColor), fillRect)

                    'Paint the TrackBar standard white background
                    g.FillRectangle(New SolidBrush(Color.White), New Rectangle(posMark2 - 2, c.Bottom - fullH - 10, 5, fullH))
                    g.DrawRectangle(New Pen(Color.FromName("Control")), New Rectangle(posMark2 - 2, c.Bottom - fullH - 10, 5, fullH))
                    g.DrawLine(Pens.Black, posMark2, c.Bottom - 10 - 1, posMark2, c.Bottom - fullH - 5 - 1)

                    For i = 0 To tickCount
                        Dim tmpTop As Integer
                        tmpTop = c.Bottom - 10 - i * sectionWidth
                        g.DrawLine(Pens.Black, posMark1, tmpTop, posMark1 + 4, tmpTop)
                    Next

                    'Draw the tick mark
                    Dim trckPts() As Point
                    ReDim trckPts(0 To 6)
                    ' TopLeft flips it, with the flat side at posMark2 + 9 and the tip pointing
                    ' left towards the ticks.
                    trckPts(0).X = posMark2 + 9
                    trckPts(0).Y = c.Bottom - markerPos - 5
                    trckPts(1).X = posMark2 + 9
                    trckPts(1).Y = c.Bottom - markerPos - 10 - 5
                    trckPts(2).X = (posMark1 + posMark2) / 2 + 4
                    trckPts(2).Y = c.Bottom - markerPos - 10 - 5
                    trckPts(3).X = posMark1 + 4
                    trckPts(3).Y = c.Bottom - markerPos - 10
                    trckPts(4).X = (posMark1 + posMark2) / 2 + 4
                    trckPts(4).Y = c.Bottom - markerPos - 5
                    trckPts(5).X = posMark2 + 9
                    trckPts(5).Y = c.Bottom - markerPos - 5
                    g.FillPolygon(New SolidBrush(Color.FromName("Control")), trckPts)
                    g.DrawLine(Pens.White, trckPts(1).X, trckPts(1).Y, trckPts(2).X, trckPts(2).Y)
                    g.DrawLine(Pens.White, trckPts(2).X, trckPts(2).Y, trckPts(3).X, trckPts(3).Y)
                    g.DrawLine(Pens.Black, trckPts(0).X, trckPts(0).Y, trckPts(1).X, trckPts(1).Y)
                    g.DrawLine(Pens.Black, trckPts(3).X, trckPts(3).Y, trckPts(4).X, trckPts(4).Y)
                    g.DrawLine(Pens.Black, trckPts(4).X, trckPts(4).Y, trckPts(5).X, trckPts(5).Y)

            End Select


        End If

        ' Undoes the translation so controls drawn later are not shifted.
        g.TranslateTransform(-offX, -offY)
    End Sub

    ''' <summary>
    ''' Draws a TreeView's background and frame, works out the row height, indent unit and expand
    ''' box size, then lets printTreeNodeCollection draw the nodes from the top row, clipped to the
    ''' control. Without an ImageList rows are ItemHeight tall; with one they are the larger of the
    ''' image height and ItemHeight, and nodeWidth is likewise at least ItemHeight.
    ''' </summary>
    Private Shared Sub printTreeView(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        Dim c As System.Windows.Forms.TreeView = widget

        Dim formX, formY As Integer
        widgetPointToFormPoint(c.Parent, form, c.Left, c.Top, formX, formY)

        Dim widgetRect As Rectangle = New Rectangle(formX, formY, c.Width, c.Height)
        Dim outerRect As Rectangle = widgetRect

        'Fill in the treeview's background color
        If (c.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D) Then
            ControlPaint.DrawButton(g, outerRect.Left, outerRect.Top, outerRect.Width - 5, outerRect.Height - 5, ButtonState.Pushed)
            g.FillRectangle(New SolidBrush(c.BackColor), outerRect.Left + 2, outerRect.Top + 2, outerRect.Width - 4, outerRect.Height - 4)
        Else
            g.FillRectangle(New SolidBrush(c.BackColor), outerRect.Left, outerRect.Top, outerRect.Width, outerRect.Height)
        End If

        Dim midRect As Rectangle
        midRect = intersectParentRect(c, form, outerRect)
        g.SetClip(midRect)

        Dim nodeHeight, nodeWidth, xPos, yPos, expSize As Integer
        If (IsNothing(c.ImageList)) Then
            If (c.ShowRootLines = True) Then
                nodeWidth = c.ItemHeight
            Else
                nodeWidth = 0
            End If
            nodeHeight = c.ItemHeight
            expSize = c.ItemHeight / 2
        Else
            nodeWidth = c.ImageList.ImageSize.Width
            nodeHeight = c.ImageList.ImageSize.Height
            If (nodeWidth < c.ItemHeight) Then nodeWidth = c.ItemHeight
            If (nodeHeight < c.ItemHeight) Then nodeHeight = c.ItemHeight
            ' The box size is half the smaller of ItemHeight and the row height, or half of
            ' ItemHeight without images, then clamped to 8..16.
            expSize = PD_WinFormTools.min(c.ItemHeight, nodeHeight) / 2
        End If
        If (expSize < 8) Then
            expSize = 8
        ElseIf (expSize > 16) Then
            expSize = 16
        End If

        ' The first row's centre sits 2 px plus half a row below the top, and the first level
        ' starts 2 px plus the box size right of the left edge, leaving room for boxes centred on
        ' xPos: ItemHeight 16 without images gives xPos = left + 10 and yPos = top + 10.
        xPos = outerRect.Left + 2 + expSize
        yPos = outerRect.Top + 2 + (nodeHeight / 2)

        ' Nothing as the parent node marks the top level, whose vertical line starts at the first
        ' row's centre.
        printTreeNodeCollection(c, c.Nodes, Nothing, form, g, outerRect, nodeWidth, nodeHeight, xPos, yPos)

        g.ResetClip()

        If (c.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle) Then
            ControlPaint.DrawBorder(g, outerRect, Color.Black, ButtonBorderStyle.Solid)
        End If
    End Sub

    ''' <summary>
    ''' Tiles img over widgetRect from its top-left corner, column by column, at the image's own
    ''' pixel size. Tiles step by one pixel less than the image size, so neighbours overlap by 1 px,
    ''' and the last row and column can run past widgetRect; the callers in this class set a clip
    ''' first to cut them. A 32 x 32 image on a 100-px wide rectangle is drawn at x offsets 0, 31,
    ''' 62 and 93.
    ''' </summary>
    Public Shared Sub drawTiledImage(ByVal g As System.Drawing.Graphics, ByVal widgetRect As System.Drawing.Rectangle, ByVal img As System.Drawing.Image)
        If (IsNothing(g)) Then Return
        If (IsNothing(img)) Then Return

        Dim destRect, imgSize As Rectangle
        imgSize = New Rectangle(0, 0, img.Width, img.Height)

        Dim xVal, yVal As Integer

        'Left -> Right
        xVal = widgetRect.Left
        While (xVal < widgetRect.Right)

            'Top -> Bottom
            yVal = widgetRect.Top
            While (yVal < widgetRect.Bottom)
                destRect = New Rectangle(xVal, yVal, img.Width, img.Height)
                g.DrawImage(img, destRect, imgSize, GraphicsUnit.Pixel)

                yVal = yVal + imgSize.Height - 1
            End While

            xVal = xVal + imgSize.Width - 1
        End While

    End Sub

    ''' <summary>
    ''' Prints one control, without its children, by choosing a routine from the type name
    ''' PD_WidgetTools.getWidgetTypeName returns. Hidden controls are skipped; Splitter, StatusBar
    ''' and ToolBar are recognised but draw nothing, as does any name not listed.
    ''' </summary>
    Private Shared Sub printControl(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(widget)) Then Return
        If Not (widget.Visible) Then Return

        Dim s As String = PD_WidgetTools.getWidgetTypeName(widget)

        If (s = "Button") Then
            printButton(widget, form, g)
        ElseIf (s = "CheckBox") Then
            printCheckBox(widget, form, g)
        ElseIf (s = "ComboBox") Then
            printComboBox(widget, form, g)
        ElseIf (s = "DataGrid") Then
            printDataGrid(widget, form, g)
        ElseIf (s = "GroupBox") Then
            printGroupBox(widget, form, g)
        ElseIf (s = "Label") Then
            printLabel(widget, form, g)
        ElseIf (s = "ListBox") Then
            printListBox(widget, form, g)
        ElseIf (s = "ListView") Then
            printListView(widget, form, g)
        ElseIf (s = "MonthCalendar") Then
            printMonthCalendar(widget, form, g)
        ElseIf (s = "NumericUpDown") Then
            printNumericUpDown(widget, form, g)
        ElseIf (s = "Panel") Then
            printPanel(widget, form, g)
        ElseIf (s = "PictureBox") Then
            printPictureBox(widget, form, g)
        ElseIf (s = "ProgressBar") Then
            printProgressBar(widget, form, g)
        ElseIf (s = "RadioButton") Then
            printRadioButton(widget, form, g)
        ElseIf (s = "RichTextBox") Then
            printRichTextBox(widget, form, g)
        ElseIf (s = "Splitter") Then
        ElseIf (s = "StatusBar") Then
        ElseIf (s = "TabControl") Then
            printTabControl(widget, form, g)
        ElseIf (s = "TabPage") Then
            printTabPage(widget, form, g)
        ElseIf (s = "TextBox") Then
            printTextBox(widget, form, g)
        ElseIf (s = "ToolBar") Then
        ElseIf (s = "TrackBar") Then
            printTrackBar(widget, form, g)
        ElseIf (s = "TreeView") Then
            printTreeView(widget, form, g)
        End If
    End Sub

    ''' <summary>
    ''' Mono's printer pages (libgdiplus on a PostScript surface) place shapes and clips in hundredths
    ''' of an inch but text in points. As a document's first PrintPage handler, this puts all in points
    ''' scaled to the hundredths that the page bounds and .NET use, so a page keeps its layout; text then
    ''' prints at 72 % of its size. Previews draw on bitmaps in hundredths already.
    ''' </summary>
    Public Shared Sub printPageInHundredths(ByVal sender As Object, ByVal ppeArgs As System.Drawing.Printing.PrintPageEventArgs)
        ' Or evaluates both operands, so sender is cast to PrintDocument even when not running on
        ' Mono, and the handler must be attached to a PrintDocument. The Mono.Runtime type exists
        ' only under Mono, so its absence leaves the page unchanged.
        If IsNothing(Type.GetType("Mono.Runtime")) Or CType(sender, System.Drawing.Printing.PrintDocument).PrintController.IsPreview Then Return
        ppeArgs.Graphics.PageUnit = GraphicsUnit.Point
        ' 0.72 turns hundredths of an inch into points: 100 units become 72 points, one inch, so
        ' coordinates in hundredths keep their physical size.
        ppeArgs.Graphics.Transform = New System.Drawing.Drawing2D.Matrix(0.72F, 0, 0, 0.72F, 0, 0)
    End Sub

    ''' <summary>
    ''' Prints a control and everything inside it, or the whole form when widget is Nothing: the
    ''' form's client area is then filled with BackColor and its tiled BackgroundImage, clipped to
    ''' the client size, before its children are visited. Children are visited from the last index
    ''' to the first; index 0 is the front of the WinForms z-order, so front controls are painted
    ''' last and cover those behind. Each child's own children are printed right after it.
    ''' </summary>
    Public Shared Sub printControls(ByVal widget As System.Windows.Forms.Control, ByVal form As System.Windows.Forms.Form, ByVal g As System.Drawing.Graphics)
        If (IsNothing(form)) Then Return
        If (IsNothing(g)) Then Return

        If (IsNothing(widget)) Then
            g.SetClip(New Rectangle(0, 0, form.ClientSize.Width, form.ClientSize.Height))
            g.FillRectangle(New SolidBrush(form.BackColor), New Rectangle(0, 0, form.ClientSize.Width, form.ClientSize.Height))

            If (Not IsNothing(form.BackgroundImage)) Then
                drawTiledImage(g, New Rectangle(0, 0, form.ClientSize.Width, form.ClientSize.Height), form.BackgroundImage)
            End If

            g.ResetClip()

            widget = form
        Else
            printControl(widget, form, g)
        End If

        Dim i, cCount As Integer
        Dim tmpWidget As System.Windows.Forms.Control

        cCount = widget.Controls.Count
        For i = cCount - 1 To 0 Step -1
            tmpWidget = widget.Controls.Item(i)
            ' A Nothing entry ends this call, so children with lower indexes are not printed.
            If (IsNothing(tmpWidget)) Then Exit Sub

            printControls(tmpWidget, form, g)
        Next
    End Sub
End Class
