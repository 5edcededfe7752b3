' Supports the form designer's editing of selected child controls, together with moves and resizes
' of the form itself. Form moves and resizes, pastes, and mouse translate/scale drags fill the
' shared m_wFormCmd record with before and after descriptors; form moves, resizes and pastes then
' pass it to addWinFormCommand for undo/redo. Selection state lives in
' m_selWidgets/m_numSelWidgets, and the cut/copy buffer in
' m_copyObjects/m_numCopyObjects/m_cutCopyObjects. Drags rely on m_startDrag so that only the
' first non-zero delta captures the "before" state. Calls into the property-grid window
' (m_widgetMgr) run with m_disableEvents raised and then restored.
Option Explicit On

Imports System.Drawing.Drawing2D

Partial Public Class PD_WinForm
    Inherits System.Windows.Forms.Form


    'Keep track of widget manager associated with this Form

    Private Sub createWinMoveCommand()
        ' Records a completed form move as one undoable translate command. It runs only in edit
        ' mode, for a named form, and only while a move is pending. The stored baseline
        ' m_curFormPosX/Y is the "before" position, and it is advanced afterwards so the next move
        ' is measured from here.
        If Not (m_editMode) Then Return
        If (stringEmpty(Me.Name)) Then Return
        If Not m_pendingFormMoveCmd Then Return

        ' If the form is back where it started, nothing is recorded and the pending flag stays
        ' set, so a later call can still record a real move.
        If (m_curFormPosX = Me.Location.X) AndAlso (m_curFormPosY = Me.Location.Y) Then
            Exit Sub
        End If

        m_wFormCmd.mCmd = PD_WinForm.WFORM_CMD.CMD_TRANS_WIDGETS

        ' ReDim with upper bound 1 gives two slots, but only slot 0 is filled and numWidgets = 1
        ' tells the consumer how many are valid.
        ReDim Preserve m_wFormCmd.curDescs(1)
        If (IsNothing(m_wFormCmd.curDescs)) Then Return

        ReDim Preserve m_wFormCmd.newDescs(1)
        If (IsNothing(m_wFormCmd.newDescs)) Then Return

        m_wFormCmd.numWidgets = 1
        ''Original location info
        m_wFormCmd.curDescs(0).widgetName = Me.Name
        m_wFormCmd.curDescs(0).x = m_curFormPosX
        m_wFormCmd.curDescs(0).y = m_curFormPosY
        ''New location info
        m_wFormCmd.newDescs(0).widgetName = Me.Name
        m_wFormCmd.newDescs(0).x = Me.Location.X
        m_wFormCmd.newDescs(0).y = Me.Location.Y

        ''Set up undo/redo command
        addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_EXECUTED, Me.Name, m_wFormCmd)

        ''Reset x,y coort
        m_curFormPosX = Me.Location.X
        m_curFormPosY = Me.Location.Y
        ''Reset flag
        m_pendingFormMoveCmd = False
    End Sub

    ''' <summary>
    ''' Records a form resize as an undoable scale command in the same way as the move command. Here
    ''' the descriptor x/y fields carry width and height rather than a position.
    ''' </summary>
    Private Sub createWinScaleCommand()
        If Not (m_editMode) Then Return
        If (stringEmpty(Me.Name)) Then Return
        If Not m_pendingFormResizeCmd Then Return

        If (m_curFormSizeX = Me.Size.Width) AndAlso (m_curFormSizeY = Me.Size.Height) Then
            Return
        End If

        ' A size change that comes with a WindowState change (for example maximising) is not
        ' recorded. The pending flag and size baseline are left as they were.
        If m_curWindowState <> Me.WindowState Then
            Exit Sub
        End If

        m_wFormCmd.mCmd = PD_WinForm.WFORM_CMD.CMD_SCALE_WIDGETS

        ReDim Preserve m_wFormCmd.curDescs(1)
        If (IsNothing(m_wFormCmd.curDescs)) Then Return

        ReDim Preserve m_wFormCmd.newDescs(1)
        If (IsNothing(m_wFormCmd.newDescs)) Then Return

        m_wFormCmd.numWidgets = 1
        ''Original Size info
        m_wFormCmd.curDescs(0).widgetName = Me.Name
        m_wFormCmd.curDescs(0).x = m_curFormSizeX
        m_wFormCmd.curDescs(0).y = m_curFormSizeY
        ''New size info
        m_wFormCmd.newDescs(0).widgetName = Me.Name
        m_wFormCmd.newDescs(0).x = Me.Size.Width
        m_wFormCmd.newDescs(0).y = Me.Size.Height

        ''Set up undo/redo command
        addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_EXECUTED, Me.Name, m_wFormCmd)

        ''Reset x,y coort
        m_curFormSizeX = Me.Size.Width
        m_curFormSizeY = Me.Size.Height
        ''Reset flag
        m_pendingFormResizeCmd = False
    End Sub

    ''' <summary>
    ''' Snapshots references to the selected controls, not clones. Cloning is deferred to
    ''' pasteCopySelection, so the buffer reflects the controls as they are when pasted.
    ''' m_cutCopyObjects is not touched here, so the caller decides whether this is a cut or a copy.
    ''' </summary>
    Private Sub copySelection()
        m_copyObjects = Nothing
        m_numCopyObjects = 0
        If (m_numSelWidgets = 0) Then Return

        ' Sized with upper bound m_numSelWidgets, one more slot than needed; m_numCopyObjects is
        ' what limits later loops.
        ReDim m_copyObjects(m_numSelWidgets)

        Dim i As Int32
        Dim w As Control
        For i = 0 To m_numSelWidgets - 1
            w = m_selWidgets(i)
            If (IsNothing(w)) Then
                m_copyObjects(i) = Nothing
            Else
                m_copyObjects(i) = w
            End If
        Next

        m_numCopyObjects = m_numSelWidgets
    End Sub

    ''' <summary>
    ''' Renames a control and then, depth-first, every descendant. Copied clones therefore never
    ''' share a name with the originals, which matters because paste later finds controls again by
    ''' name.
    ''' </summary>
    Private Sub createUniqueWidgetNames(ByVal w As Control)

        w.Name = getUniqueWidgetName(w)

        Dim i As Int32
        Dim n As Int32 = w.Controls.Count
        For i = 0 To n - 1
            createUniqueWidgetNames(w.Controls(i))
        Next
    End Sub

    ''' <summary>
    ''' Pastes clones of the buffered controls under the mouse while keeping their relative layout.
    ''' Each clone's screen position is offset from the top-left-most point of the group, with min X
    ''' and min Y taken independently. Example: clones at screen (100,50) and (140,80) give a
    ''' leftmost point of (100,50). With the cursor at form-client (10,20), they land at (10,20) and
    ''' (50,50).
    ''' </summary>
    Private Sub pasteCopySelection()
        If (m_numCopyObjects = 0) Then Return

        ' Remembers the property-grid widget by name, because a cut-paste removes the original
        ' control and the reference must be re-resolved at the end. If there is no grid widget, s
        ' stays Nothing.
        Dim s As String
        If Not IsNothing(m_ppgWidget) Then
            s = m_ppgWidget.Name
        End If

        Dim cutCopyObjects As Boolean = m_cutCopyObjects
        Dim numWidgets As Int32 = m_numCopyObjects
        clearWidgetSelList(m_numSelWidgets, m_selWidgets)

        ''Clone objects to be pasted
        Dim newWidgets() As Control
        ReDim newWidgets(numWidgets)
        If (IsNothing(newWidgets)) Then Return

        ''Get leftmost object position
        Dim i As Int32
        Dim wParent As Control
        Dim leftMostX As Int32
        Dim leftMostY As Int32
        Dim childLoc As Point

        For i = 0 To numWidgets - 1
            newWidgets(i) = copyWidget(m_copyObjects(i))
            If (Not cutCopyObjects) Then
                ' Cut-paste keeps the original names, since the originals are removed. A
                ' copy-paste must rename the clones first.
                createUniqueWidgetNames(newWidgets(i))
            End If

            wParent = getWidgetParent(newWidgets(i), Me)
            ' A clone with no resolvable parent aborts the whole paste, and the selection has
            ' already been cleared at that point.
            If (IsNothing(wParent)) Then Return

            ' Offsets are computed in screen coordinates, so clones whose parents differ still
            ' share one frame of reference.
            childLoc = wParent.PointToScreen(newWidgets(i).Location)
            If (i = 0) Then
                leftMostX = childLoc.X
                leftMostY = childLoc.Y
            Else
                If (childLoc.X < leftMostX) Then leftMostX = childLoc.X
                If (childLoc.Y < leftMostY) Then leftMostY = childLoc.Y
            End If
        Next

        ' m_curMouseLocation is treated as a screen point and converted to form-client
        ' coordinates, the frame that the placement math below uses.
        Dim cursorLocation As Point = Me.PointToClient(m_curMouseLocation)

        ''Get paste destination
        Dim pasteDst As Control

        ''Get widget at current mouse location
        pasteDst = containerWidgetContainingPt(cursorLocation.X, cursorLocation.Y, Me, Me)
        ' If no container lies under the cursor, the form itself is the drop target.
        If (IsNothing(pasteDst)) Then
            pasteDst = Me
        End If

        ' For a cut in edit mode, the originals' descriptors are captured before deleteCopyObjects
        ' removes them from their parents, so undo can restore them. A plain copy-paste has no
        ' "before" state, so curDescs is cleared.
        If (cutCopyObjects) Then
            If (m_editMode) Then
                If (cutCopyObjects) Then
                    m_wFormCmd.mCmd = PD_WinForm.WFORM_CMD.CMD_CUT_PASTE_WIDGETS
                    collectWidgetDescForCmd(PD_WinForm.WFORM_CMD.CMD_CUT_PASTE_WIDGETS, m_wFormCmd.curDescs, m_copyObjects, numWidgets)
                End If
            End If
            deleteCopyObjects()
        Else
            m_wFormCmd.mCmd = PD_WinForm.WFORM_CMD.CMD_PASTE_WIDGETS
            m_wFormCmd.curDescs = Nothing
        End If

        Dim x As Int32
        Dim y As Int32
        For i = 0 To numWidgets - 1
            wParent = getWidgetParent(newWidgets(i), Me)
            If (IsNothing(wParent)) Then Return

            childLoc = wParent.PointToScreen(newWidgets(i).Location)
            ' Cursor position plus this clone's offset from the group's top-left point, in
            ' form-client coordinates.
            x = cursorLocation.X + childLoc.X - leftMostX
            y = cursorLocation.Y + childLoc.Y - leftMostY

            ' When the target is the form, x,y are already in its client coordinates. Otherwise
            ' they are mapped form-client to screen to target-client.
            If (pasteDst Is Me) Then
                newWidgets(i).Location = New Point(x, y)
            Else
                childLoc = Me.PointToScreen(New Point(x, y))
                newWidgets(i).Location = pasteDst.PointToClient(childLoc)
            End If

            ' allowAddWidget decides by type name whether this kind of control may live in the
            ' target. A refused clone is simply not added.
            If allowAddWidget(PD_WidgetTools.getWidgetTypeName(newWidgets(i)), PD_WidgetTools.getWidgetTypeName(pasteDst), True) Then
                pasteDst.Controls.Add(newWidgets(i))
            End If
        Next

        ''Reset selected widget list
        Dim wItem As Control
        For i = 0 To numWidgets - 1
            wItem = nameToWidget(newWidgets(i).Name, Me, Me)

            ' Each pasted control is looked up by name in the form. If any lookup fails, for
            ' example because the clone was refused above, the method stops here, and no undo
            ' command is recorded and the grid widget is not restored.
            If (IsNothing(wItem)) Then Return
            addWidgetToSelList(wItem, m_numSelWidgets, m_selWidgets)
        Next

        ''Set up property grid display
        If (m_editMode) Then
            If (cutCopyObjects) Then
                collectWidgetDescForCmd(PD_WinForm.WFORM_CMD.CMD_CUT_PASTE_WIDGETS, m_wFormCmd.newDescs, m_selWidgets, m_numSelWidgets)
            Else ''Paste
                collectWidgetDescForCmd(PD_WinForm.WFORM_CMD.CMD_PASTE_WIDGETS, m_wFormCmd.newDescs, m_selWidgets, m_numSelWidgets)
            End If
            m_wFormCmd.numWidgets = m_numSelWidgets
            addWinFormCommand(WFORM_CMD_TYPE.CMD_TYPE_EXECUTED, Me.Name, m_wFormCmd)
        End If

        If (cutCopyObjects) Then deleteCopyObjects()

        ' Re-resolves the grid widget by the name saved at the start, because the original object
        ' may have been removed by a cut.
        m_ppgWidget = nameToWidget(s, Me, Me)
    End Sub

    ''' <summary>
    ''' Draws, for each selected control other than sender, an outline widened by RECT_MARGIN on
    ''' every side plus eight square handles at the corners and edge midpoints. Positions go from
    ''' parent-client to screen, then to sender-client, or to form-client when sender is Nothing.
    ''' Handles are centred on their points by subtracting half of RECT_POINT_SIZE. Midpoints use
    ''' integer division, so with cL = 8 and cR = 53, cM is 30.
    ''' </summary>
    Private Sub drawSelectionRectangle(ByVal sender As Object, ByVal g As Graphics)
        If (m_numSelWidgets = 0) Then Return

        Dim i As Int32
        Dim w As Control
        Dim pt As Point
        Dim parent As Control

        For i = 0 To m_numSelWidgets - 1
            w = m_selWidgets(i)
            If (IsNothing(w)) Then
                ' A Nothing entry ends drawing for all remaining selected controls.
                Exit Sub
            End If
            If Not (sender Is w) Then
                Dim wX As Int32 = w.Location.X
                Dim wY As Int32 = w.Location.Y
                parent = getWidgetParent(w, Me)
                If (IsNothing(parent)) Then Return

                pt = parent.PointToScreen(New Point(wX, wY))

                If (IsNothing(sender)) Then
                    pt = Me.PointToClient(pt)
                Else
                    ' sender is typed Object, so PointToClient is called late-bound on it.
                    pt = CType(sender.PointToClient(pt), Point)
                End If

                Dim x As Int32 = pt.X - RECT_MARGIN
                Dim y As Int32 = pt.Y - RECT_MARGIN
                Dim win As Rectangle = New Rectangle(x, y, w.Size.Width + 2 * RECT_MARGIN, w.Size.Height + 2 * RECT_MARGIN)
                Dim wr As Rectangle = win
                Dim cL As Int32 = wr.Location.X
                Dim cT As Int32 = wr.Location.Y
                Dim cR As Int32 = cL + wr.Size.Width
                Dim cB As Int32 = cT + wr.Size.Height
                Dim cM As Int32 = ((cL + cR) \ 2)
                Dim cC As Int32 = ((cT + cB) \ 2)
                Dim cD As Int32 = RECT_POINT_SIZE \ 2
                ' A fresh brush is created for each control and disposed at the end of that
                ' iteration.
                Dim blackbrush As SolidBrush = New SolidBrush(System.Drawing.Color.Black)

                g.DrawRectangle(m_blackColor, win) ''Outline widget
                Dim adjRect As New Rectangle
                adjRect = New Rectangle(cL - cD, cT - cD, RECT_POINT_SIZE, RECT_POINT_SIZE)
                g.DrawRectangle(m_blackPointColor, adjRect)
                g.FillRectangle(blackbrush, adjRect)
                adjRect = New Rectangle(cM - cD, cT - cD, RECT_POINT_SIZE, RECT_POINT_SIZE)
                g.DrawRectangle(m_blackPointColor, adjRect)
                g.FillRectangle(blackbrush, adjRect)
                adjRect = New Rectangle(cR - cD, cT - cD, RECT_POINT_SIZE, RECT_POINT_SIZE)
                g.DrawRectangle(m_blackPointColor, adjRect)
                g.FillRectangle(blackbrush, adjRect)
                adjRect = New Rectangle(cL - cD, cC - cD, RECT_POINT_SIZE, RECT_POINT_SIZE)
                g.DrawRectangle(m_blackPointColor, adjRect)
                g.FillRectangle(blackbrush, adjRect)
                adjRect = New Rectangle(cR - cD, cC - cD, RECT_POINT_SIZE, RECT_POINT_SIZE)
                g.DrawRectangle(m_blackPointColor, adjRect)
                g.FillRectangle(blackbrush, adjRect)
                adjRect = New Rectangle(cL - cD, cB - cD, RECT_POINT_SIZE, RECT_POINT_SIZE)
                g.DrawRectangle(m_blackPointColor, adjRect)
                g.FillRectangle(blackbrush, adjRect)
                adjRect = New Rectangle(cM - cD, cB - cD, RECT_POINT_SIZE, RECT_POINT_SIZE)
                g.DrawRectangle(m_blackPointColor, adjRect)
                g.FillRectangle(blackbrush, adjRect)
                adjRect = New Rectangle(cR - cD, cB - cD, RECT_POINT_SIZE, RECT_POINT_SIZE)
                g.DrawRectangle(m_blackPointColor, adjRect)
                g.FillRectangle(blackbrush, adjRect)
                blackbrush.Dispose()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves every selected control by dx,dy. On the first non-zero delta of a drag, in edit mode
    ''' and when buildUndoCmd is set, the controls' current descriptors are captured as the undo
    ''' "before" state and m_setTransCommand is raised. newDescs is left empty to be filled when the
    ''' drag completes.
    ''' </summary>
    Private Sub translateObjects(ByVal dx As Int32, ByVal dy As Int32, ByVal buildUndoCmd As Boolean)
        If (m_numSelWidgets = 0) Then Return
        ' A zero delta returns before m_startDrag is cleared, so the capture waits for the first
        ' real movement.
        If (dx = 0 And dy = 0) Then Return
        If (m_editMode And buildUndoCmd And m_startDrag) Then
            m_wFormCmd.mCmd = PD_WinForm.WFORM_CMD.CMD_TRANS_WIDGETS
            collectWidgetDescForCmd(PD_WinForm.WFORM_CMD.CMD_TRANS_WIDGETS, m_wFormCmd.curDescs, m_selWidgets, m_numSelWidgets)
            m_wFormCmd.newDescs = Nothing
            m_wFormCmd.numWidgets = m_numSelWidgets
            m_setTransCommand = True
        End If
        ' Cleared unconditionally so later deltas of the same drag do not overwrite the captured
        ' starting positions.
        m_startDrag = False

        Dim i As Int32

        For i = 0 To m_numSelWidgets - 1
            Dim w As Control = m_selWidgets(i)
            If (IsNothing(w)) Then
                Exit Sub
            End If

            Dim xw As Int32 = w.Location.X
            Dim yw As Int32 = w.Location.Y

            w.Location = New Point(xw + dx, yw + dy)
        Next
    End Sub

    ''' <summary>
    ''' Resizes each control in widgetList by dragging the edge or corner named by scaleOp. Left and
    ''' top moves are clamped so those edges stay at least 1 px before the opposite edge. Example
    ''' for SCL_LEFT: x = 10 and width 30 give a right edge of 40. A dx of 35 gives 45, which is
    ''' clamped to 39, leaving width 1. The undo capture follows the same m_startDrag pattern as
    ''' translateObjects.
    ''' </summary>
    Private Sub scaleObjects(ByVal scaleOp As SCALE_OP, ByVal numWidgets As Int32, ByVal widgetList() As Control, ByVal dx As Int32, ByVal dy As Int32)
        If (numWidgets = 0) Then Return
        If (IsNothing(widgetList)) Then Return

        ' Pure edge drags ignore the perpendicular component of the mouse delta, so a left/right
        ' drag never changes height.
        If (scaleOp = PD_WinForm.SCALE_OP.SCL_LEFT) Or (scaleOp = PD_WinForm.SCALE_OP.SCL_RIGHT) Then
            dy = 0
        ElseIf (scaleOp = PD_WinForm.SCALE_OP.SCL_TOP) Or (scaleOp = PD_WinForm.SCALE_OP.SCL_BOTTOM) Then
            dx = 0
        End If
        If (dx = 0 And dy = 0) Then Return

        If (m_editMode And m_startDrag) Then
            m_wFormCmd.mCmd = PD_WinForm.WFORM_CMD.CMD_SCALE_WIDGETS
            collectWidgetDescForCmd(PD_WinForm.WFORM_CMD.CMD_SCALE_WIDGETS, m_wFormCmd.curDescs, widgetList, numWidgets)
            m_wFormCmd.newDescs = Nothing
            m_wFormCmd.numWidgets = numWidgets
            m_setScaleCommand = True
        End If
        m_startDrag = False

        Dim i As Int32
        Dim wType As String
        Dim y As Double
        Dim dxp As Int32
        Dim dyp As Int32

        For i = 0 To numWidgets - 1
            dxp = dx
            dyp = dy
            Dim w As Control = widgetList(i)
            If (IsNothing(w)) Then
                Exit Sub
            End If

            Dim xw As Int32 = w.Location.X
            Dim yw As Int32 = w.Location.Y
            Dim width As Int32 = w.Width
            Dim height As Int32 = w.Height
            ' Width and height are floored at 1 before the edges are derived, so the clamps below
            ' always have room.
            If (width < 1) Then width = 1
            If (height < 1) Then height = 1

            Dim xw2 As Int32 = xw + width
            Dim yw2 As Int32 = yw + height

            If (scaleOp = PD_WinForm.SCALE_OP.SCL_LEFT) Then
                xw = xw + dxp
                If (xw >= xw2) Then xw = xw2 - 1
            ElseIf (scaleOp = PD_WinForm.SCALE_OP.SCL_RIGHT) Then
                xw2 = xw2 + dxp
            ElseIf (scaleOp = PD_WinForm.SCALE_OP.SCL_TOP) Then
                yw = yw + dyp
                If (yw >= yw2) Then yw = yw2 - 1
            ElseIf (scaleOp = PD_WinForm.SCALE_OP.SCL_BOTTOM) Then
                yw2 = yw2 + dyp
            ElseIf (scaleOp = PD_WinForm.SCALE_OP.SCL_BOTTOMLEFT) Then
                xw = xw + dxp
                If (xw >= xw2) Then xw = xw2 - 1
                yw2 = yw2 + dyp
            ElseIf (scaleOp = PD_WinForm.SCALE_OP.SCL_BOTTOMRIGHT) Then
                xw2 = xw2 + dxp
                yw2 = yw2 + dyp
            ElseIf (scaleOp = PD_WinForm.SCALE_OP.SCL_TOP_LEFT) Then
                xw = xw + dxp
                If (xw >= xw2) Then xw = xw2 - 1
                yw = yw + dyp
                If (yw >= yw2) Then yw = yw2 - 1
            ElseIf (scaleOp = PD_WinForm.SCALE_OP.SCL_TOP_RIGHT) Then
                xw2 = xw2 + dxp
                yw = yw + dyp
                If (yw >= yw2) Then yw = yw2 - 1
            End If

            width = xw2 - xw
            height = yw2 - yw

            wType = PD_WidgetTools.getWidgetTypeName(w)
            ' A ListBox's height is snapped to whole item rows plus a 4 px allowance, and any
            ' partial row rounds up. Example: ItemHeight 13 and height 50 give 46, which is 3 rows
            ' (39) with remainder 7, so one more row is added for 52, then +4 for 56. A height
            ' below one row becomes 4.
            If (wType = "ListBox") Then
                Dim lst As ListBox = CType(w, ListBox)
                Dim lstItemHeight As Int32 = lst.ItemHeight
                If (height < lstItemHeight) Then
                    height = 4
                Else
                    height = height - 4
                    y = height
                    height = height \ lstItemHeight
                    height = height * lstItemHeight
                    y = y - height
                    If (y > 0.5) Then
                        height = height + lstItemHeight
                    End If
                    height = height + 4
                End If
            End If

            w.Location = New Point(xw, yw)
            w.Size = New Size(width, height)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the selection from the direct children of widget that meet the rubber-band
    ''' rectangle given by m_selPoint1/m_selPoint2. Children are compared in screen coordinates, so
    ''' the two points must be screen points. Edges are inclusive, so merely touching counts.
    ''' </summary>
    Private Sub rectSelectObjects(ByVal widget As Control)
        clearWidgetSelList(m_numSelWidgets, m_selWidgets)
        If (IsNothing(widget)) Then Return
        If (widget.Controls.Count = 0) Then Return

        If (IsNothing(m_selPoint1) Or IsNothing(m_selPoint2)) Then Return
        Dim l As Int32 = System.Math.Min(m_selPoint1.X, m_selPoint2.X)
        Dim r As Int32 = System.Math.Max(m_selPoint1.X, m_selPoint2.X)
        Dim t As Int32 = System.Math.Min(m_selPoint1.Y, m_selPoint2.Y)
        Dim b As Int32 = System.Math.Max(m_selPoint1.Y, m_selPoint2.Y)

        Dim x1 As Int32
        Dim y1 As Int32
        Dim x2 As Int32
        Dim y2 As Int32

        Dim n As Int32 = widget.Controls.Count
        Dim i As Int32

        For i = 0 To n - 1
            Dim e As Boolean
            Dim pt As Point = widget.PointToScreen(widget.Controls(i).Location)
            x1 = pt.X
            y1 = pt.Y
            x2 = x1 + widget.Controls(i).Width
            y2 = y1 + widget.Controls(i).Height

            ' A child is hit when a band corner lies inside it, a child corner lies inside the
            ' band, or the two rectangles cross in a plus shape (the last two tests).
            If (l >= x1 And l <= x2 And t >= y1 And t <= y2) Then
                e = True
            ElseIf (r >= x1 And r <= x2 And b >= y1 And b <= y2) Then
                e = True
            ElseIf (l >= x1 And l <= x2 And b >= y1 And b <= y2) Then
                e = True
            ElseIf (r >= x1 And r <= x2 And t >= y1 And t <= y2) Then
                e = True
            ElseIf (x1 >= l And x1 <= r And y1 >= t And y1 <= b) Then
                e = True
            ElseIf (x2 >= l And x2 <= r And y2 >= t And y2 <= b) Then
                e = True
            ElseIf (x1 >= l And x1 <= r And y2 >= t And y2 <= b) Then
                e = True
            ElseIf (x2 >= l And x2 <= r And y1 >= t And y1 <= b) Then
                e = True
            ElseIf (l >= x1 And l <= x2 And r >= x1 And r <= x2 And y1 >= t And y1 <= b And y2 >= t And y2 <= b) Then
                e = True
            ElseIf (x1 >= l And x1 <= r And x2 >= l And x2 <= r And t >= y1 And t <= y2 And b >= y1 And b <= y2) Then
                e = True
            Else
                e = False
            End If

            If (e) Then
                addWidgetToSelList(widget.Controls(i), m_numSelWidgets, m_selWidgets)
            End If
        Next

        ' With exactly one control selected and the property window open, that control becomes the
        ' grid widget. The grid is rebuilt only if the control differs from the one already shown.
        If (m_numSelWidgets = 1) Then
            If Not (IsNothing(m_widgetMgr)) Then
                Dim newWidget As Boolean
                If (Not (m_ppgWidget Is m_selWidgets(0))) Then
                    newWidget = True
                Else
                    newWidget = False
                End If
                m_ppgWidget = m_selWidgets(0)
                updateWidgetPpg(newWidget)
                Me.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected controls from their parents and clears the selection. The buffer is
    ''' emptied first so a pending cut or copy cannot paste references to removed controls.
    ''' </summary>
    Private Sub deleteObjects()
        m_copyObjects = Nothing
        m_numCopyObjects = 0
        m_cutCopyObjects = False

        If (m_numSelWidgets = 0) Then Return

        Dim i As Int32

        Dim parent As Control
        Dim tempWidgets() As Control = New Control(m_numSelWidgets) {}
        If (IsNothing(tempWidgets)) Then Return

        ' The selection is copied to a temporary array before removal starts. A Nothing entry
        ' aborts here, before anything is removed.
        For i = 0 To m_numSelWidgets - 1
            tempWidgets(i) = m_selWidgets(i)
            If (IsNothing(tempWidgets(i))) Then Return
        Next
        For i = 0 To m_numSelWidgets - 1
            parent = getWidgetParent(tempWidgets(i), Me)
            If Not (IsNothing(parent)) Then
                If (parent.Controls.Contains(tempWidgets(i))) Then
                    parent.Controls.Remove(tempWidgets(i))
                End If
            End If
        Next

        clearWidgetSelList(m_numSelWidgets, m_selWidgets)
    End Sub

    ''' <summary>
    ''' Removes the originals of a cut from their parents, skipping entries that are Nothing or have
    ''' no parent, then empties the buffer and clears the cut flag.
    ''' </summary>
    Private Sub deleteCopyObjects()
        If (m_numCopyObjects = 0) Then Exit Sub

        Dim i As Int32
        Dim w As Control
        Dim parent As Control
        For i = 0 To m_numCopyObjects - 1
            w = m_copyObjects(i)
            If (IsNothing(w)) Then Continue For
            parent = getWidgetParent(w, Me)
            If (IsNothing(parent)) Then Continue For
            If (parent.Controls.Contains(w)) Then
                parent.Controls.Remove(w)
            End If
        Next

        m_copyObjects = Nothing
        m_numCopyObjects = 0
        m_cutCopyObjects = False
    End Sub

    ''' <summary>
    ''' Hands a control to the property manager. The cursor is set to default and events are
    ''' suppressed during the call, and both previous values are restored so nested suppression
    ''' keeps working. setForm is called before setControl.
    ''' </summary>
    Private Sub widgetMgrSetControl(ByVal widgetMgr As PD_WidgetMgr, ByVal widget As Control, ByVal assignToUI As Boolean)
        If IsNothing(widgetMgr) Then Exit Sub
        Dim cr As Windows.Forms.Cursor = Me.Cursor
        Me.Cursor = Windows.Forms.Cursors.Default
        Dim e As Boolean = m_disableEvents
        m_disableEvents = True

        widgetMgr.setForm(Me)
        widgetMgr.setControl(widget, assignToUI)

        m_disableEvents = e
        Me.Cursor = cr
    End Sub

    ''' <summary>
    ''' Returns True when there is no manager or no control to save. Otherwise it returns the
    ''' manager's own save result, obtained with events suppressed.
    ''' </summary>
    Private Function widgetMgrSaveControlUI(ByVal widgetMgr As PD_WidgetMgr) As Boolean
        If (IsNothing(widgetMgr)) Then Return True
        If (IsNothing(widgetMgr.getControl)) Then Return True
        Dim c As Control
        If (m_numSelWidgets = 0) Then
            c = Nothing
        Else
            c = m_selWidgets(0)
        End If
        Dim e As Boolean = m_disableEvents
        m_disableEvents = True
        Dim rc As Boolean = widgetMgr.saveControlUI()
        m_disableEvents = e

        Return rc
    End Function

    ''' <summary>
    ''' Pushes the property grid's values onto its control while form events are suppressed, then
    ''' restores the previous suppression state.
    ''' </summary>
    Private Sub widgetMgrAssignPropertiesToControl(ByVal widgetMgr As PD_WidgetMgr)
        If IsNothing(widgetMgr) Then Exit Sub
        Dim e As Boolean = m_disableEvents
        m_disableEvents = True

        widgetMgr.assignPropertiesToControl()

        m_disableEvents = e
    End Sub

    Private Sub widgetPpgClose()
        If Not (IsNothing(m_widgetMgr)) Then

            ' If the grid was editing the form itself, edit mode is switched back on as it closes.
            If (PD_WidgetTools.getWidgetTypeName(m_widgetMgr.getControl) = "Form") Then
                setEditMode(True)
            End If


            ''If property grid was open then close it and clean up resource
            m_widgetMgrLocation = CType(m_widgetMgr, Control).Location
            m_widgetMgrSize = m_widgetMgr.Size
            ' Location and size are kept, with a flag, so a later property window can reuse them.
            m_widgetMrgLocationSaved = True


            ' The close handler is cleared before Close and Dispose, and the field is set to
            ' Nothing so later checks see no open grid.
            m_widgetMgr.setPpgCloseEventHandler(Nothing)
            m_widgetMgr.Close()
            m_widgetMgr.Dispose()
            m_widgetMgr = Nothing
        End If

        ''Make sure form is refreshed
        Me.Refresh()


        ''Display form parent (on page for UserControls)
        If IsNothing(Me.Parent) Then
            ' For a hosted form (a UserControl on a page), the parent is the window that gets
            ' shown and raised.
            Me.Show()
            Me.BringToFront()
        Else
            Me.Parent.Show()
            Me.Parent.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the property window for the single selected grid widget. When newPpg is set, the
    ''' old manager is disposed and a new one is built by getWidgetMgr for that widget, with the
    ''' same owner and at the old window's position. The widget's properties are then loaded and the
    ''' window shown.
    ''' </summary>
    Private Sub updateWidgetPpg(ByVal newPpg As Boolean)
        If (IsNothing(m_widgetMgr)) Then Exit Sub
        If (m_numSelWidgets <> 1) Then Exit Sub
        If (IsNothing(m_ppgWidget)) Then Exit Sub

        If (m_ppgWidget.GetType.Name.ToString = "AxWebBrowser") Then
            ''Use WebBrowser Interface component to control WebBrowser display
            ''Don't load property grid so that you don't create two instances
            ''of PD's WebBrowserControl in memory. (Would think it was bug without cmmt.)
            m_ppgWidget = Nothing
            MessageBox.Show("Use the WebBrowser Interface component (Windows tab of Component Tray) to control the WebBrowser UI component")
            Return
        End If

        If (newPpg) Then
            ' The position is read before the old manager is disposed, so the replacement opens
            ' where the previous one was.
            Dim pt As Point = CType(m_widgetMgr, Control).Location
            If Not IsNothing(m_widgetMgr) Then
                m_widgetMgr.Dispose()
            End If
            m_widgetMgr = Nothing
            m_widgetMgr = getWidgetMgr(m_ppgWidget)
            If (IsNothing(m_widgetMgr)) Then Return
            m_widgetMgr.Owner = Owner
            m_widgetMgr.setPpgCloseEventHandler(m_ppgCloseEventHandler)
            m_widgetMgr.StartPosition = Windows.Forms.FormStartPosition.Manual
            CType(m_widgetMgr, Control).Location = pt
        End If

        widgetMgrSetControl(m_widgetMgr, m_ppgWidget, True) ''Update property grid to show new widget's properties

        If (newPpg) Then ''Display property grid
            m_widgetMgr.Show()
        Else ''Refresh property grid for new properties
            m_widgetMgr.Refresh()
            m_widgetMgr.Show()
        End If
    End Sub

    ''' <summary>
    ''' Pushes the current position and size of the single grid widget into the open property
    ''' window, for example after a drag or resize.
    ''' </summary>
    Private Sub updateWidgetPpgPosAndSizeProps()
        If (IsNothing(m_widgetMgr)) Then Return
        If (m_numSelWidgets <> 1) Then Return
        If (IsNothing(m_ppgWidget)) Then Return

        m_widgetMgr.setControlPositionAndSize(m_ppgWidget)
    End Sub


End Class
