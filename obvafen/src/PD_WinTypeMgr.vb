''' <summary>
''' Turns the values of widget properties into the text kept in the property lists, and that text
''' back into values. Enumerations are written by member name ("Fixed3D", "MiddleLeft"), booleans
''' as "TRUE" or "FALSE", colours by name ("WindowText") or as "A=255, R=10, G=20, B=30", and fonts
''' as the quoted family, the size in points and the styles: """Arial"", 9.75pt, Bold, Italic".
''' Each FromName function reads back what its Name function writes; enumeration names are read
''' without regard to case, and text that names no value throws an ArgumentException.
''' </summary>
Public Class PD_WinTypeMgr

    ''' <summary>
    ''' Every enumeration reader below goes through here, so each gets the same handling:
    ''' surrounding blanks are trimmed, any qualifier is dropped, and case is ignored. For example,
    ''' " dockstyle.fill " is trimmed, its last dot is found at index 9, "fill" is left, and it
    ''' parses to DockStyle.Fill. Without a dot, LastIndexOf gives -1, so the whole text is kept.
    ''' Empty text, including Nothing once trimmed, reaches Enum.Parse as "" and throws an
    ''' ArgumentException.
    ''' </summary>
    Private Shared Function enumFromName(Of T As Structure)(ByVal name As String) As T
        Dim s As String = Trim(name)
        ' A qualified name such as "HatchStyle.ZigZag" is read as "ZigZag".
        s = s.Substring(s.LastIndexOf("."c) + 1)
        ' Enum.Parse also accepts number text such as "2" and comma-joined names such as "Bold,
        ' Italic". Their values are combined and cast to T, so flag styles written by ToString
        ' read back whole.
        Return CType([Enum].Parse(GetType(T), s, True), T)
    End Function

    ''' <summary>
    ''' Upper case is written here, but getBoolFromName compares without regard to case, so either
    ''' case reads back.
    ''' </summary>
    Public Shared Function getBoolName(ByVal value As Boolean) As String
        If value Then Return "TRUE"
        Return "FALSE"
    End Function

    ''' <summary>
    ''' Only "TRUE", in any case, gives True; any other text, empty text included, gives False.
    ''' </summary>
    Public Shared Function getBoolFromName(ByVal name As String) As Boolean
        ' StrComp with CompareMethod.Text returns 0 for equal text whatever the case. Trim turns
        ' Nothing into "", so Nothing, "1" and "yes" all give False.
        Return StrComp(Trim(name), "TRUE", CompareMethod.Text) = 0
    End Function

    ''' <summary>
    ''' Text that is not a whole number gives 0.
    ''' </summary>
    Public Shared Function strToInt(ByVal str As String) As Integer
        Dim result As Integer
        ' The current culture is tried first with the default integer style, which allows blanks
        ' and a leading sign, so text written by CStr on this machine reads back.
        If Integer.TryParse(Trim(str), result) Then Return result
        ' Only reached when the current culture rejects the text; the invariant culture is tried
        ' as a second chance.
        If Integer.TryParse(Trim(str), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, result) Then Return result
        ' Fractions such as "12.5" and values beyond the Integer range fail both parses and come
        ' back as 0. A caller cannot tell this 0 apart from the text "0".
        Return 0
    End Function

    ''' <summary>
    ''' The text is read as CStr writes it in the current culture, then in the invariant one. Text
    ''' that is not a number gives 0.
    ''' </summary>
    Public Shared Function strToSingle(ByVal str As String) As Single
        Dim result As Single
        ' Single.TryParse without a culture uses the current one, so a value saved by CStr on the
        ' same machine comes back unchanged.
        If Single.TryParse(Trim(str), result) Then Return result
        ' The invariant form, with a dot as the decimal sign, is read here only when the
        ' current-culture parse failed.
        If Single.TryParse(Trim(str), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, result) Then Return result
        Return 0
    End Function

    Public Shared Function getColorName(ByVal c As Color) As String
        ' Color.Empty is not a named colour and has all parts 0. Without this check it would be
        ' written "A=0, R=0, G=0, B=0", which reads back as a different colour from Color.Empty.
        If c.IsEmpty Then Return "Empty"
        ' System and known colours keep their name, such as "WindowText", so after reading back
        ' they are known colours again, not fixed numbers.
        If c.IsNamedColor Then Return c.Name
        ' Color.FromArgb(255, 10, 20, 30) is written as "A=255, R=10, G=20, B=30". A colour built
        ' from numbers is written this way even when its value matches a named one.
        Return "A=" & c.A & ", R=" & c.R & ", G=" & c.G & ", B=" & c.B
    End Function

    ''' <summary>
    ''' Reads a known colour name ("Red", "ControlText"), the "A=.., R=.., G=.., B=.." text of
    ''' getColorName (A may be left out), "#RRGGBB", or "R, G, B" / "A, R, G, B" numbers. Empty text
    ''' or "Empty" gives Color.Empty.
    ''' </summary>
    Public Shared Function getColorFromName(ByVal name As String) As Color
        Dim s As String = Trim(name)
        Dim kc As KnownColor
        ' StrComp with CompareMethod.Text makes "empty" and "EMPTY" match as well.
        If s = "" OrElse StrComp(s, "Empty", CompareMethod.Text) = 0 Then Return Color.Empty
        ' The letters-only test stops Enum.TryParse from taking number text such as "12" or comma
        ' lists as a KnownColor. A letters-only word that names no colour falls through to the
        ' split, gets one part, and throws.
        If System.Text.RegularExpressions.Regex.IsMatch(s, "^[A-Za-z]+$") AndAlso [Enum].TryParse(s, True, kc) Then
            Return Color.FromKnownColor(kc)
        End If
        ' ColorTranslator.FromHtml reads "#0A141E" as R=10, G=20, B=30 with alpha 255.
        If s.StartsWith("#") Then Return ColorTranslator.FromHtml(s)

        Dim parts() As String = s.Split(","c)
        ' Alpha starts at 255, so a three-part text gives an opaque colour.
        Dim argb() As Integer = {255, 0, 0, 0}
        Dim i As Integer, p As String, v As String
        ' Only three or four comma parts can be a colour; anything else is rejected before any
        ' number is read.
        If parts.Length < 3 OrElse parts.Length > 4 Then Throw New ArgumentException("Not a colour: " & s)
        For i = 0 To parts.Length - 1
            p = Trim(parts(i))
            ' When there is no "=", IndexOf gives -1, so v is the whole part; otherwise v is the
            ' text after the "=".
            v = p.Substring(p.IndexOf("="c) + 1)
            If p.IndexOf("="c) < 0 Then
                ' Unlabelled numbers go by position. With three parts, i + 1 fills indices 1 to 3
                ' (R, G, B) and alpha stays 255. With four parts they fill 0 to 3 (A, R, G, B). So
                ' "10, 20, 30" gives A=255, R=10, G=20, B=30.
                argb(i + 4 - parts.Length) = Integer.Parse(v)
            Else
                ' A labelled part goes to the slot of its first letter in "ARGB", so "R=10" fills
                ' index 1. Labels may come in any order, and "R=1, G=2, B=3" keeps alpha 255.
                argb("ARGB".IndexOf(Char.ToUpper(p.Chars(0)))) = Integer.Parse(Trim(v))
            End If
        Next i
        ' Color.FromArgb throws an ArgumentException for any part outside 0 to 255. The result is
        ' never a named colour.
        Return Color.FromArgb(argb(0), argb(1), argb(2), argb(3))
    End Function

    Public Shared Function getFontName(ByVal f As Font) As String
        ' An empty result is what getFontFromName turns back into Nothing.
        If IsNothing(f) Then Return ""
        ' The family asked for is kept where the system put another in its place.
        Dim s As String = """" & If(String.IsNullOrEmpty(f.OriginalFontName), f.Name, f.OriginalFontName) & """, " & f.SizeInPoints.ToString(Globalization.CultureInfo.InvariantCulture) & "pt"
        ' ToString of combined flags gives "Bold, Italic". The reader splits these into separate
        ' parts and ORs them back together. Regular is left out.
        If f.Style <> FontStyle.Regular Then s = s & ", " & f.Style.ToString()
        Return s
    End Function

    ''' <summary>
    ''' Reads the text of getFontName. The family may be unquoted, the size may also be given in
    ''' pixels ("12px") and defaults to the size of Control.DefaultFont; empty text gives Nothing.
    ''' </summary>
    Public Shared Function getFontFromName(ByVal name As String) As Font
        Dim s As String = Trim(name)
        Dim family As String
        ' This default is kept when the text has only a family, such as "Arial".
        Dim size As Single = Control.DefaultFont.SizeInPoints
        Dim unit As GraphicsUnit = GraphicsUnit.Point
        Dim style As FontStyle = FontStyle.Regular
        Dim parts() As String
        Dim i As Integer, p As String

        If s = "" Then Return Nothing
        ' For a quoted family, the name is the text up to the next quote, and s keeps the rest.
        ' For example, """Arial"", 9.75pt, Bold" leaves ", 9.75pt, Bold".
        If s.StartsWith("""") AndAlso s.IndexOf(""""c, 1) > 0 Then
            family = s.Substring(1, s.IndexOf(""""c, 1) - 1)
            s = s.Substring(s.IndexOf(""""c, 1) + 1)
        ElseIf s.IndexOf(","c) >= 0 Then
            family = s.Substring(0, s.IndexOf(","c))
            s = s.Substring(s.IndexOf(","c))
        Else
            family = s
            s = ""
        End If

        parts = s.Split(","c)
        ' The loop starts at 1 because part 0 is always the text before the first comma, which
        ' holds no size or style. Part 1 is the size and every later part is a style.
        For i = 1 To parts.Length - 1
            p = Trim(parts(i))
            If i = 1 Then
                ' A "px" suffix switches the unit, so "12px" makes a 12-pixel font.
                If p.EndsWith("px", StringComparison.OrdinalIgnoreCase) Then unit = GraphicsUnit.Pixel
                ' Either two-letter suffix is cut off. A bare "12" keeps the Point unit and is
                ' read as 12 points.
                If p.EndsWith("pt", StringComparison.OrdinalIgnoreCase) OrElse unit = GraphicsUnit.Pixel Then p = p.Substring(0, p.Length - 2)
                ' The invariant culture matches the dot-decimal size that getFontName writes. Text
                ' that is not a number makes Single.Parse throw.
                size = Single.Parse(Trim(p), Globalization.CultureInfo.InvariantCulture)
            ElseIf p <> "" Then
                ' Each style is parsed on its own and ORed in, so parts " Bold" and " Italic" give
                ' Bold Or Italic. Empty parts, as after a trailing comma, are skipped.
                style = style Or enumFromName(Of FontStyle)(p)
            End If
        Next i
        Return New Font(Trim(family), size, style, unit)
    End Function

    ''' <summary>
    ''' A cursor is named after its property of the Cursors class, for example "IBeam". A cursor
    ''' that is not one of those is named "Default".
    ''' </summary>
    Public Shared Function getCursorName(ByVal c As Cursor) As String
        Dim prop As Reflection.PropertyInfo
        If IsNothing(c) Then Return "Default"
        ' Each static property of Cursors is read and compared with c. The first property whose
        ' cursor equals c gives the name.
        For Each prop In GetType(Cursors).GetProperties(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
            If c.Equals(prop.GetValue(Nothing, Nothing)) Then Return prop.Name
        Next
        ' A cursor made from a file or handle matches no property, so it is saved as "Default" and
        ' reads back as Cursors.Default.
        Return "Default"
    End Function

    Public Shared Function getCursorFromName(ByVal name As String) As Cursor
        Dim prop As Reflection.PropertyInfo
        ' Empty text, or Nothing once trimmed, gives the default cursor rather than an error.
        If Trim(name) = "" Then Return Cursors.Default
        ' IgnoreCase lets "ibeam" find the IBeam property, so names read back whatever their case.
        prop = GetType(Cursors).GetProperty(Trim(name), Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.IgnoreCase)
        If IsNothing(prop) Then Throw New ArgumentException("Not a cursor: " & name)
        Return CType(prop.GetValue(Nothing, Nothing), Cursor)
    End Function

    Public Shared Function getBorderStyleName(ByVal style As BorderStyle) As String
        ' Every Name function below writes the member name through ToString, which enumFromName
        ' reads back. A value with no member is written as its number, which Enum.Parse also
        ' accepts.
        Return style.ToString()
    End Function

    Public Shared Function getBorderStyleFromName(ByVal name As String) As BorderStyle
        Return enumFromName(Of BorderStyle)(name)
    End Function

    Public Shared Function getCharacterCasingName(ByVal casing As CharacterCasing) As String
        Return casing.ToString()
    End Function

    Public Shared Function getCharacterCasingFromName(ByVal name As String) As CharacterCasing
        Return enumFromName(Of CharacterCasing)(name)
    End Function

    Public Shared Function getColumnHeaderStyleName(ByVal style As ColumnHeaderStyle) As String
        Return style.ToString()
    End Function

    Public Shared Function getColumnHeaderStyleFromName(ByVal name As String) As ColumnHeaderStyle
        Return enumFromName(Of ColumnHeaderStyle)(name)
    End Function

    Public Shared Function getComboBoxStyleName(ByVal style As ComboBoxStyle) As String
        Return style.ToString()
    End Function

    Public Shared Function getComboBoxStyleFromName(ByVal name As String) As ComboBoxStyle
        Return enumFromName(Of ComboBoxStyle)(name)
    End Function

    Public Shared Function getContentAlignName(ByVal align As ContentAlignment) As String
        Return align.ToString()
    End Function

    Public Shared Function getContentAlignFromName(ByVal name As String) As ContentAlignment
        Return enumFromName(Of ContentAlignment)(name)
    End Function

    Public Shared Function getDataGridLineStyleName(ByVal style As DataGridLineStyle) As String
        Return style.ToString()
    End Function

    Public Shared Function getDataGridLineStyleFromName(ByVal name As String) As DataGridLineStyle
        Return enumFromName(Of DataGridLineStyle)(name)
    End Function

    Public Shared Function getDataGridParentRowsLabelStyleName(ByVal style As DataGridParentRowsLabelStyle) As String
        Return style.ToString()
    End Function

    Public Shared Function getDataGridParentRowsLabelStyleFromName(ByVal name As String) As DataGridParentRowsLabelStyle
        Return enumFromName(Of DataGridParentRowsLabelStyle)(name)
    End Function

    Public Shared Function getDayOfWeekName(ByVal dayOfWeek As Day) As String
        Return dayOfWeek.ToString()
    End Function

    Public Shared Function getDayOfWeekFromName(ByVal name As String) As Day
        Return enumFromName(Of Day)(name)
    End Function

    Public Shared Function getDockStyleName(ByVal style As DockStyle) As String
        Return style.ToString()
    End Function

    Public Shared Function getDockStyleFromName(ByVal name As String) As DockStyle
        Return enumFromName(Of DockStyle)(name)
    End Function

    Public Shared Function getFlatStyleName(ByVal style As FlatStyle) As String
        Return style.ToString()
    End Function

    Public Shared Function getFlatStyleFromName(ByVal name As String) As FlatStyle
        Return enumFromName(Of FlatStyle)(name)
    End Function

    Public Shared Function getFormBorderStyleName(ByVal style As FormBorderStyle) As String
        Return style.ToString()
    End Function

    Public Shared Function getFormBorderStyleFromName(ByVal name As String) As FormBorderStyle
        Return enumFromName(Of FormBorderStyle)(name)
    End Function

    Public Shared Function getFormStartPositionName(ByVal position As FormStartPosition) As String
        Return position.ToString()
    End Function

    Public Shared Function getFormStartPositionFromName(ByVal name As String) As FormStartPosition
        Return enumFromName(Of FormStartPosition)(name)
    End Function

    Public Shared Function getFormWindowStateName(ByVal state As FormWindowState) As String
        Return state.ToString()
    End Function

    Public Shared Function getFormWindowStateFromName(ByVal name As String) As FormWindowState
        Return enumFromName(Of FormWindowState)(name)
    End Function

    ''' <summary>
    ''' There is no matching writer for this enumeration or the next one. Either a bare name or one
    ''' qualified with the type name reads back.
    ''' </summary>
    Public Shared Function getHatchBrushStyleFromName(ByVal name As String) As Drawing2D.HatchStyle
        Return enumFromName(Of Drawing2D.HatchStyle)(name)
    End Function

    Public Shared Function getLinearGradientModeFromName(ByVal name As String) As Drawing2D.LinearGradientMode
        Return enumFromName(Of Drawing2D.LinearGradientMode)(name)
    End Function

    Public Shared Function getListViewAlignmentName(ByVal align As ListViewAlignment) As String
        Return align.ToString()
    End Function

    Public Shared Function getListViewAlignmentFromName(ByVal name As String) As ListViewAlignment
        Return enumFromName(Of ListViewAlignment)(name)
    End Function

    Public Shared Function getListViewTypeName(ByVal view As View) As String
        Return view.ToString()
    End Function

    Public Shared Function getListViewTypeFromName(ByVal name As String) As View
        Return enumFromName(Of View)(name)
    End Function

    Public Shared Function getOrientationName(ByVal orient As Orientation) As String
        Return orient.ToString()
    End Function

    Public Shared Function getOrientationFromName(ByVal name As String) As Orientation
        Return enumFromName(Of Orientation)(name)
    End Function

    Public Shared Function getRichTextBoxScrollBarsName(ByVal bars As RichTextBoxScrollBars) As String
        Return bars.ToString()
    End Function

    Public Shared Function getRichTextBoxScrollBarsFromName(ByVal name As String) As RichTextBoxScrollBars
        Return enumFromName(Of RichTextBoxScrollBars)(name)
    End Function

    Public Shared Function getScrollBarsName(ByVal bars As ScrollBars) As String
        Return bars.ToString()
    End Function

    Public Shared Function getScrollBarsFromName(ByVal name As String) As ScrollBars
        Return enumFromName(Of ScrollBars)(name)
    End Function

    ''' <summary>
    ''' ToString gives member names such as "CtrlS", and "ctrls" reads back as the same value
    ''' because case is ignored.
    ''' </summary>
    Public Shared Function getShortCutName(ByVal key As Shortcut) As String
        Return key.ToString()
    End Function

    Public Shared Function getShortCutFromName(ByVal name As String) As Shortcut
        Return enumFromName(Of Shortcut)(name)
    End Function

    Public Shared Function getSizeGripStyleName(ByVal style As SizeGripStyle) As String
        Return style.ToString()
    End Function

    Public Shared Function getSizeGripStyleFromName(ByVal name As String) As SizeGripStyle
        Return enumFromName(Of SizeGripStyle)(name)
    End Function

    Public Shared Function getSortOrderName(ByVal order As SortOrder) As String
        Return order.ToString()
    End Function

    Public Shared Function getSortOrderFromName(ByVal name As String) As SortOrder
        Return enumFromName(Of SortOrder)(name)
    End Function

    Public Shared Function getStatusBarPanelAutoSizeName(ByVal autoSize As StatusBarPanelAutoSize) As String
        Return autoSize.ToString()
    End Function

    Public Shared Function getStatusBarPanelAutoSizeFromName(ByVal name As String) As StatusBarPanelAutoSize
        Return enumFromName(Of StatusBarPanelAutoSize)(name)
    End Function

    Public Shared Function getStatusBarPanelBorderStyleName(ByVal style As StatusBarPanelBorderStyle) As String
        Return style.ToString()
    End Function

    Public Shared Function getStatusBarPanelBorderStyleFromName(ByVal name As String) As StatusBarPanelBorderStyle
        Return enumFromName(Of StatusBarPanelBorderStyle)(name)
    End Function

    Public Shared Function getTabControlAlignmentName(ByVal align As TabAlignment) As String
        Return align.ToString()
    End Function

    Public Shared Function getTabControlAlignmentFromName(ByVal name As String) As TabAlignment
        Return enumFromName(Of TabAlignment)(name)
    End Function

    Public Shared Function getTabControlAppearanceName(ByVal appearance As TabAppearance) As String
        Return appearance.ToString()
    End Function

    Public Shared Function getTabControlAppearanceFromName(ByVal name As String) As TabAppearance
        Return enumFromName(Of TabAppearance)(name)
    End Function

    Public Shared Function getTabControlSizeModeName(ByVal mode As TabSizeMode) As String
        Return mode.ToString()
    End Function

    Public Shared Function getTabControlSizeModeFromName(ByVal name As String) As TabSizeMode
        Return enumFromName(Of TabSizeMode)(name)
    End Function

    Public Shared Function getTextAlignName(ByVal align As HorizontalAlignment) As String
        Return align.ToString()
    End Function

    Public Shared Function getTextAlignFromName(ByVal name As String) As HorizontalAlignment
        Return enumFromName(Of HorizontalAlignment)(name)
    End Function

    ''' <summary>
    ''' A text box's or up-down's HorizontalAlignment as the ContentAlignment that the property grid shows.
    ''' </summary>
    Public Shared Function getContentAlignFromTextAlign(ByVal align As HorizontalAlignment) As ContentAlignment
        ' HorizontalAlignment.Left and any other value fall through to MiddleLeft; every result
        ' lies on the middle row.
        If (align = HorizontalAlignment.Center) Then Return ContentAlignment.MiddleCenter
        If (align = HorizontalAlignment.Right) Then Return ContentAlignment.MiddleRight
        Return ContentAlignment.MiddleLeft
    End Function

    Public Shared Function getTextAlignFromContentAlign(ByVal align As ContentAlignment) As HorizontalAlignment
        ' Only the horizontal part is kept: TopRight, MiddleRight and BottomRight all give Right.
        ' Going back through getContentAlignFromTextAlign then yields MiddleRight.
        Select Case align
            Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                Return HorizontalAlignment.Center
            Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                Return HorizontalAlignment.Right
        End Select
        ' The left column and any value not listed above give Left.
        Return HorizontalAlignment.Left
    End Function

    Public Shared Function getTickStyleName(ByVal style As TickStyle) As String
        Return style.ToString()
    End Function

    Public Shared Function getTickStyleFromName(ByVal name As String) As TickStyle
        Return enumFromName(Of TickStyle)(name)
    End Function

    Public Shared Function getToolBarAppearanceName(ByVal appearance As ToolBarAppearance) As String
        Return appearance.ToString()
    End Function

    Public Shared Function getToolBarAppearanceFromName(ByVal name As String) As ToolBarAppearance
        Return enumFromName(Of ToolBarAppearance)(name)
    End Function

    Public Shared Function getToolBarButtonStyleName(ByVal style As ToolBarButtonStyle) As String
        Return style.ToString()
    End Function

    Public Shared Function getToolBarButtonStyleFromName(ByVal name As String) As ToolBarButtonStyle
        Return enumFromName(Of ToolBarButtonStyle)(name)
    End Function

    Public Shared Function getToolBarTextAlignName(ByVal align As ToolBarTextAlign) As String
        Return align.ToString()
    End Function

    ''' <summary>
    ''' The name is read without regard to case, so "underneath" gives ToolBarTextAlign.Underneath,
    ''' just as it would for any other enumeration here.
    ''' </summary>
    Public Shared Function getToolBarTextAlignFromName(ByVal name As String) As ToolBarTextAlign
        Return enumFromName(Of ToolBarTextAlign)(name)
    End Function

    Public Shared Function getUpDownAlignName(ByVal align As LeftRightAlignment) As String
        Return align.ToString()
    End Function

    ''' <summary>
    ''' LeftRightAlignment has only Left and Right, so any other name makes Enum.Parse throw an
    ''' ArgumentException.
    ''' </summary>
    Public Shared Function getUpDownAlignFromName(ByVal name As String) As LeftRightAlignment
        Return enumFromName(Of LeftRightAlignment)(name)
    End Function

End Class
