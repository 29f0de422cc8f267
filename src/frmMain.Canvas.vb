Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Canvas"

    ''' <summary>
    ''' Nothing is drawn for an empty model; otherwise the plan of the current floor or the current
    ''' frame is drawn.
    ''' </summary>
    Private Sub picCanvas_Paint(sender As Object, e As PaintEventArgs) Handles picCanvas.Paint
        If isEmpty() Then Exit Sub
        If isPlanView Then
            initDrawPlan(e.Graphics)
            ' The picked node is repainted here, so the mark survives any redraw.
            If viewContents = 0 AndAlso xNode >= 0 Then drawNode(e.Graphics, xNode, yNode, 1)
        Else
            drawFrame(e.Graphics)
        End If
    End Sub

    '== 平面上のクリック: タブごとに選択中の部材を配置 (行 0 は削除)
    Private Sub picCanvas_MouseClick(sender As Object, e As MouseEventArgs) Handles picCanvas.MouseClick
        ' Only the four plan tabs place members; the tab index picks the list whose selection is
        ' placed.
        If isEmpty() OrElse Not isPlanView OrElse viewContents > 3 Then Exit Sub
        Dim lv As ListView = {lvBeam, lvWall, lvSlabSet, lvUserLoad}(viewContents)
        Dim res As Integer = -1
        Dim i, j, xy, s As Integer

        If viewContents = 0 Then
            ' Beams take two clicks on nodes: the first is kept in xNode and yNode, a second click
            ' on the same node cancels, and the two nodes must share an X or a Y axis.
            If findNode(e.X, e.Y, i, j) Then
                If xNode < 0 Then
                    xNode = i : yNode = j
                    lblStatus.Text = "終点の節点をクリックしてください"
                ElseIf i = xNode And j = yNode Then
                    lnkUndoNode_LinkClicked(sender, Nothing)
                ElseIf i <> xNode And j <> yNode Then
                    showError("同じ通りの節点を選択してください")
                ElseIf noSelection(lv) Then
                    Exit Sub
                Else
                    ' The start node is cleared after the attempt, whatever makeBeam returns.
                    res = makeBeam(xNode, yNode, i, j)
                    lnkUndoNode_LinkClicked(sender, Nothing)
                End If
            ElseIf xNode >= 0 Then
                ' A click outside the building beside a picked perimeter node places a
                ' cantilever: 1 -X, 2 +X, 3 -Y (down on screen), 4 +Y.
                Dim dx As Integer = e.X - viewPlan(xNode, yNode, 0)
                Dim dy As Integer = e.Y - viewPlan(xNode, yNode, 1)
                Dim dir As Integer
                ' The larger screen offset decides the direction: dx = -30 and dy = 10 give 1
                ' (-X); screen y grows downward, so dy > 0 means -Y.
                If Math.Abs(dx) > Math.Abs(dy) Then
                    dir = If(dx < 0, 1, 2)
                Else
                    dir = If(dy > 0, 3, 4)
                End If
                ' The direction is accepted only when the picked node lies on that edge; for
                ' example, dir 2 needs xNode = xnum - 1.
                Dim side As Boolean = {xNode = 0, xNode = shape.xnum - 1, yNode = 0, yNode = shape.ynum - 1}(dir - 1)
                If side AndAlso Not noSelection(lv) Then
                    res = makeCantiBeam(xNode, yNode, dir)
                    lnkUndoNode_LinkClicked(sender, Nothing)
                End If
            End If
            ' The beam tab always repaints, since the picked node mark may have changed.
            picCanvas.Refresh()
            Exit Sub
        End If

        If viewContents = 2 Then
            If findCell(e.X, e.Y, i, j) Then
                Dim x0 As Integer = -1, y0 As Integer = -1
                ' Scans every origin up to the clicked cell for a panel whose spans plan(x, y, 7)
                ' and plan(x, y, 8) cover it, and the last match in scan order wins; a panel at
                ' (1, 1) spanning 2 by 2 covers cell (2, 2).
                For x As Integer = 0 To i
                    For y As Integer = 0 To j
                        If plan(x, y, 7) > 0 AndAlso plan(x, y, 8) > 0 AndAlso
                            i < x + plan(x, y, 7) AndAlso j < y + plan(x, y, 8) Then
                            x0 = x : y0 = y
                        End If
                    Next
                Next
                If x0 < 0 OrElse noSelection(lv) Then Exit Sub
                ' The last argument is 1 when isSlabRect accepts the panel's area, else 0.
                res = makeSlab(x0, y0, If(isSlabRect(x0, y0, plan(x0, y0, 7), plan(x0, y0, 8)), 1, 0))
            Else
                Dim dir As Integer = findOutside(e.X, e.Y, i)
                If dir = 0 OrElse noSelection(lv) Then Exit Sub
                ' The start index of the edge beam covering the strip, or -1 without one.
                If dir <= 2 Then
                    Dim px As Integer = If(dir = 1, 0, shape.xnum - 1)
                    s = i
                    ' Steps back over strip entries whose span value is negative, stopping at the
                    ' first entry that is not negative or at index 0.
                    Do While s > 0 AndAlso plan(px, s, 3) < 0 : s -= 1 : Loop
                    ' The start is passed only when that entry holds a positive beam value and a
                    ' positive span.
                    res = makeCantiSlab(dir, -1, If(plan(px, s, 2) > 0 AndAlso plan(px, s, 3) > 0, s, -1))
                Else
                    Dim py As Integer = If(dir = 3, 0, shape.ynum - 1)
                    s = i
                    Do While s > 0 AndAlso plan(s, py, 1) < 0 : s -= 1 : Loop
                    res = makeCantiSlab(dir, If(plan(s, py, 0) > 0 AndAlso plan(s, py, 1) > 0, s, -1), -1)
                End If
            End If
        Else
            ' Walls and loads sit at the start node of the beam through the clicked segment.
            If Not findSegment(e.X, e.Y, i, j, xy) Then Exit Sub
            ' For an X segment, the beam start is found along j by stepping back over negative X
            ' span values, and nothing is placed unless a beam starts there; Y segments work the
            ' same along i.
            If xy = 0 Then
                s = i
                Do While s > 0 AndAlso plan(s, j, 1) < 0 : s -= 1 : Loop
                If plan(s, j, 0) <= 0 OrElse plan(s, j, 1) <= 0 OrElse noSelection(lv) Then Exit Sub
                res = If(viewContents = 1, makeWall(s, j, 0), makeBeamLoad(s, j, 0))
            Else
                s = j
                Do While s > 0 AndAlso plan(i, s, 3) < 0 : s -= 1 : Loop
                If plan(i, s, 2) <= 0 OrElse plan(i, s, 3) <= 0 OrElse noSelection(lv) Then Exit Sub
                res = If(viewContents = 1, makeWall(i, s, 1), makeBeamLoad(i, s, 1))
            End If
        End If
        ' A negative result means nothing was placed, so no repaint is needed.
        If res >= 0 Then picCanvas.Refresh()
    End Sub

    Private Function noSelection(ByVal lv As ListView) As Boolean
        If lv.SelectedItems.Count > 0 Then Return False
        showError("部材を選択してください")
        Return True
    End Function

    ' 節点 (半径 8 px 以内)
    Private Function findNode(ByVal x As Integer, ByVal y As Integer, ByRef i As Integer, ByRef j As Integer) As Boolean
        ' Returns the first node within 8 px in scan order, leaving its axes in i and j.
        For i = 0 To shape.xnum - 1
            For j = 0 To shape.ynum - 1
                If lenLine(x, y, viewPlan(i, j, 0), viewPlan(i, j, 1)) <= 8 Then Return True
            Next
        Next
        Return False
    End Function

    ' 節点間の線分 (5 px 以内, 節点付近を除く). xy 0 : X方向 (i → i+1), 1 : Y方向 (j → j+1)
    Private Function findSegment(ByVal x As Integer, ByVal y As Integer, ByRef i As Integer, ByRef j As Integer, ByRef xy As Integer) As Boolean
        Dim k As Integer
        ' Clicks on a node are refused, so a node click never counts as a segment.
        If findNode(x, y, i, j) Then Return False
        For xy = 0 To 1
            ' For xy 0 (k = 1), segments run from (i, j) to (i + 1, j); for xy 1 (k = 0), they run
            ' from (i, j) to (i, j + 1), and the loop bounds stop at the last axis to match.
            For i = 0 To shape.xnum - 1 - (1 - xy)
                For j = 0 To shape.ynum - 1 - xy
                    k = If(xy = 0, 1, 0)
                    If distSegment(x, y, viewPlan(i, j, 0), viewPlan(i, j, 1),
                                   viewPlan(i + k, j + 1 - k, 0), viewPlan(i + k, j + 1 - k, 1)) <= 5 Then Return True
                Next
            Next
        Next
        Return False
    End Function

    Private Function distSegment(ByVal x As Double, ByVal y As Double, ByVal x1 As Double, ByVal y1 As Double,
                                 ByVal x2 As Double, ByVal y2 As Double) As Double
        Dim dx As Double = x2 - x1, dy As Double = y2 - y1
        ' t is where the point projects onto the segment, clamped to its ends: point (5, 5)
        ' against (0, 0)–(10, 0) gives t = 0.5 and a distance of 5.
        Dim t As Double = ((x - x1) * dx + (y - y1) * dy) / (dx * dx + dy * dy)
        t = Math.Max(0, Math.Min(1, t))
        Return Math.Sqrt((x1 + t * dx - x) ^ 2 + (y1 + t * dy - y) ^ 2)
    End Function

    ' 区画 (i, j) - (i+1, j+1) の内側 (斜め軸では四角形とは限らない)
    Private Function findCell(ByVal x As Integer, ByVal y As Integer, ByRef i As Integer, ByRef j As Integer) As Boolean
        For i = 0 To shape.xnum - 2
            For j = 0 To shape.ynum - 2
                ' The four corner nodes in screen coordinates form the cell, so skewed axes give a
                ' general quadrilateral.
                Dim pts() As Point = {New Point(viewPlan(i, j, 0), viewPlan(i, j, 1)),
                                      New Point(viewPlan(i + 1, j, 0), viewPlan(i + 1, j, 1)),
                                      New Point(viewPlan(i + 1, j + 1, 0), viewPlan(i + 1, j + 1, 1)),
                                      New Point(viewPlan(i, j + 1, 0), viewPlan(i, j + 1, 1))}
                Using path As New Drawing2D.GraphicsPath()
                    path.AddPolygon(pts)
                    If path.IsVisible(x, y) Then Return True
                End Using
            Next
        Next
        Return False
    End Function

    ' 建物の外側: 1 左, 2 右 (k は Y方向の区間), 3 下, 4 上 (k は X方向の区間), 0 なし
    Private Function findOutside(ByVal x As Integer, ByVal y As Integer, ByRef k As Integer) As Integer
        Dim last As Integer = shape.xnum - 1
        For k = 0 To shape.ynum - 2
            ' Left or right of the outer Y axes and within the screen height of span k; the test
            ' takes node k to lie lower on screen than node k + 1.
            If y <= viewPlan(0, k, 1) And y >= viewPlan(0, k + 1, 1) And x < Math.Min(viewPlan(0, k, 0), viewPlan(0, k + 1, 0)) Then Return 1
            If y <= viewPlan(last, k, 1) And y >= viewPlan(last, k + 1, 1) And x > Math.Max(viewPlan(last, k, 0), viewPlan(last, k + 1, 0)) Then Return 2
        Next
        last = shape.ynum - 1
        For k = 0 To shape.xnum - 2
            ' Below or above the outer X axes and within the screen width of span k.
            If x >= viewPlan(k, 0, 0) And x <= viewPlan(k + 1, 0, 0) And y > Math.Max(viewPlan(k, 0, 1), viewPlan(k + 1, 0, 1)) Then Return 3
            If x >= viewPlan(k, last, 0) And x <= viewPlan(k + 1, last, 0) And y < Math.Min(viewPlan(k, last, 1), viewPlan(k + 1, last, 1)) Then Return 4
        Next
        Return 0
    End Function

    '== 始点の選択解除
    Private Sub lnkUndoNode_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkUndoNode.LinkClicked
        ' -1 in xNode marks that no start node is picked.
        xNode = -1
        yNode = -1
        lblStatus.Text = ""
        picCanvas.Refresh()
    End Sub

#End Region

#Region "Target and Tab"

    '== 階 (平面) または通り (軸組) の切り替え
    Private Sub cboTarget_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTarget.SelectedIndexChanged
        If cboTarget.SelectedIndex < 0 Then Exit Sub
        If isPlanView Then
            ' Whoever replaces listFloor reloads plan for curFloor first, so this never writes an
            ' old plan back.
            putPlanData()
            ' The newly chosen floor's plan is loaded and any picked node is dropped, since it
            ' belonged to the old floor.
            curFloor = cboTarget.SelectedIndex
            plan = getPlanData(CInt(curFloor))
            xNode = -1
            yNode = -1
        Else
            curFrame = cboTarget.SelectedIndex
        End If
        setStatus()
        picCanvas.Refresh()
    End Sub

    Private Sub lnkBefore_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkBefore.LinkClicked
        ' Moving the index fires cboTarget_SelectedIndexChanged, which switches the floor or
        ' frame; at either end nothing happens.
        If cboTarget.SelectedIndex > 0 Then cboTarget.SelectedIndex -= 1
    End Sub

    Private Sub lnkNext_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkNext.LinkClicked
        If cboTarget.SelectedIndex < cboTarget.Items.Count - 1 Then cboTarget.SelectedIndex += 1
    End Sub

    '== タブ: 0..3 平面の配置, 4 (viewFrame) 軸組と計算結果
    Private Sub tabContents_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabContents.SelectedIndexChanged
        ' Index viewFrame is the frame tab, and every other index is a plan tab.
        Dim toPlan As Boolean = tabContents.SelectedIndex <> viewFrame
        viewContents = tabContents.SelectedIndex
        xNode = -1
        yNode = -1
        ' Storing and reloading happen only when switching between plan and frame, not between
        ' plan tabs.
        If toPlan <> isPlanView Then
            ' The elevation reads listFloor, and coming back the plan is reloaded from it.
            If isPlanView Then putPlanData()
            isPlanView = toPlan
            If isPlanView Then plan = getPlanData(CInt(curFloor))
            ' The floor is saved because initTarget's selection handler changes curFloor; it is
            ' restored below when it is still in the list.
            Dim floor As Integer = curFloor
            setScale()
            initTarget()
            If isPlanView AndAlso floor < cboTarget.Items.Count Then cboTarget.SelectedIndex = floor
        End If
        setStatus()
        picCanvas.Refresh()
    End Sub

#End Region

End Class
