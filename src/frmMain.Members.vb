' Holds the main form's helpers for laying out the drawing canvas, filling the member pick lists
' and editing the model grid. setScale and setLenPix turn grid lengths and zoomNum into pixel
' positions for the plan or elevation view. The make functions read the selected row of their list
' view and write member indexes into the shared array plan(x, y, layer), keeping each list entry's
' used count and calling setChanged(1) on an edit. Layers 0 to 3 hold x and y beams with their
' span entries, 4 + xy walls, 6 slab sets, 7 and 8 slab spans, 9 + xy user loads, 11 to 14
' cantilever beams and 15 to 18 cantilever slabs. Beam edits rerun setSlabSpan, whose layers 7 and
' 8 then decide which slabs survive a removal.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enables the previous and next links only when the combo has an entry on that side. With an
    ''' empty combo, SelectedIndex and Count - 1 are both -1, so both links stay off. The zoom
    ''' buttons and their menu items follow zoomNum within 0 to maxZoom.
    ''' </summary>
    Private Sub setStatus()
        lnkBefore.Enabled = cboTarget.SelectedIndex > 0
        lnkNext.Enabled = cboTarget.SelectedIndex < cboTarget.Items.Count - 1
        btnZoomIn.Enabled = zoomNum < maxZoom
        btnZoomOut.Enabled = zoomNum > 0
        mnuZoomIn.Enabled = btnZoomIn.Enabled
        mnuZoomOut.Enabled = btnZoomOut.Enabled

        ' calcDone is declared As Object, so the comparisons are resolved at run time. 1
        ' shows the first result group; 2 shows all of them.
        Dim visStep1 As Boolean = calcDone > 0
        Dim visStep2 As Boolean = calcDone = 2
        radResult1.Visible = visStep1
        radResult2.Visible = visStep1
        radResult3.Visible = visStep1
        radResult4.Visible = visStep1
        radResult5.Visible = visStep1
        radResult6.Visible = visStep1
        radResult7.Visible = visStep2
        radResult8.Visible = visStep2
        radResult9.Visible = visStep2
        chkMoment.Visible = visStep1

        lnkShowMat.Visible = visStep2
        lnkPrintMat.Visible = visStep2
        lstMatItem.Visible = visStep2
        lnkSubMemb.Visible = visStep2

    End Sub

    ''' <summary>
    ''' Fills the target combo with z names in plan view, or otherwise with all y names followed by
    ''' all x names, so in elevation an index below shape.ynum picks a y axis. An empty model leaves
    ''' the combo cleared and skips setStatus.
    ''' </summary>
    Private Sub initTarget()
        cboTarget.Items.Clear()
        If isEmpty() Then Exit Sub
        If isPlanView Then
            lblTarget.Text = "階名"
            For i = 0 To shape.znum - 1
                cboTarget.Items.Add(shape.zname(i))
            Next
        Else
            lblTarget.Text = "軸名"
            For i = 0 To shape.ynum - 1
                cboTarget.Items.Add(shape.yname(i))
            Next
            For i = 0 To shape.xnum - 1
                cboTarget.Items.Add(shape.xname(i))
            Next
        End If
        ' The first entry is selected before setStatus, so the navigation links are judged against
        ' the new list.
        cboTarget.SelectedIndex = 0
        setStatus()
    End Sub

    ''' <summary>
    ''' Sizes picCanvas and fills the pixel coordinate arrays for the current view. The totals are
    ''' sums of the xnum - 1 and ynum - 1 spans. When shape2 shifts nodes along x (dir 1) or y (dir
    ''' 2), the total in that direction is widened by maxMove - minMove.
    ''' </summary>
    Private Sub setScale()
        If isEmpty() Then Exit Sub

        Dim lenx As Integer = 0
        For i = 0 To shape.xnum - 2
            lenx += shape.xlen(i)
        Next
        If shape2.dir = 1 Then
            lenx -= shape2.minMovex
            lenx += shape2.maxMovex
        End If

        Dim leny As Integer = 0
        For i = 0 To shape.ynum - 2
            leny += shape.ylen(i)
        Next
        If shape2.dir = 2 Then
            leny -= shape2.minMovey
            leny += shape2.maxMovey
        End If

        ' lenPix must be refreshed from zoomNum before any length is divided by it.
        setLenPix()
        Const px1 As Integer = 100
        Const py1 As Integer = 100

        If isPlanView Then
            ' A 100 px margin sits on each side. For example, lenx 7000 at lenPix 35 gives 200 px,
            ' so the canvas is 400 px wide.
            picCanvas.Width = px1 + CInt(lenx / lenPix) + py1
            picCanvas.Height = px1 + CInt(leny / lenPix) + py1

            xPos(0) = px1
            yPos(0) = CInt(leny / lenPix) + py1
            For i = 1 To shape.xnum - 1
                xPos(i) = xPos(i - 1) + CInt(shape.xlen(i - 1) / lenPix)
            Next
            For i = 1 To shape.ynum - 1
                yPos(i) = yPos(i - 1) - CInt(shape.ylen(i - 1) / lenPix)
            Next


            ' viewPlan keeps each node's own pixel position, adding its shape2 move scaled by
            ' lenPix: to the right for dir 1, upward on screen for dir 2.
            For i = 0 To shape.xnum - 1
                For j = 0 To shape.ynum - 1
                    viewPlan(i, j, 0) = xPos(i)
                    viewPlan(i, j, 1) = yPos(j)
                    If shape2.dir = 1 Then
                        viewPlan(i, j, 0) += CInt(shape2.move(i, j) / lenPix)
                    ElseIf shape2.dir = 2 Then
                        viewPlan(i, j, 1) -= CInt(shape2.move(i, j) / lenPix)
                    End If
                Next
            Next

        Else
            Dim lenz As Integer = 0
            For i = 0 To shape.znum - 2
                lenz += shape.zlen(i)
            Next

            Dim lenyc As Integer = 0
            ' lenyc is the largest dati(1) among beams from index 1 on, and the canvas height adds
            ' it to the storey total.
            For i = 1 To listBeam.Count - 1
                If listBeam(i).dati(1) > lenyc Then
                    lenyc = listBeam(i).dati(1)
                End If
            Next

            Dim lenxyMax As Integer
            ' In elevation the x and y frames share one canvas width, so the larger total sets it.
            lenxyMax = If(lenx > leny, lenx, leny)

            picCanvas.Width = px1 + CInt(lenxyMax / lenPix) + py1
            picCanvas.Height = px1 + CInt((lenz + lenyc) / lenPix) + py1
            ' zPos(0) is the lowest level; higher levels step upward.
            zPos(0) = CInt(lenz / lenPix) + py1
            For i = 1 To shape.znum - 1
                zPos(i) = zPos(i - 1) - CInt(shape.zlen(i - 1) / lenPix)
            Next
            ' Shifting the first axis left by minMovex keeps nodes with a negative move inside the
            ' margin. For example, dx = -10 puts the first x line at 110 px.
            Dim dx As Integer = CInt(shape2.minMovex / lenPix)
            xPos(0) = px1 - dx
            For i = 1 To shape.xnum - 1
                xPos(i) = xPos(i - 1) + CInt(shape.xlen(i - 1) / lenPix)
            Next
            Dim dy As Integer = CInt(shape2.minMovey / lenPix)
            yPos(0) = px1 - dy
            ' Unlike the plan view, y lines here run left to right like x lines, so yPos
            ' increases.
            For i = 1 To shape.ynum - 1
                yPos(i) = yPos(i - 1) + CInt(shape.ylen(i - 1) / lenPix)
            Next
        End If
    End Sub

    Private Sub setLenPix()
        ' Each step lowers the length per pixel by 2.5, so a higher zoomNum draws larger. A 7000
        ' span is 200 px at zoom 0 and 700 px at zoom 10 (maxZoom).
        Select Case zoomNum
            Case 0
                lenPix = 35
            Case 1
                lenPix = 32.5
            Case 2
                lenPix = 30
            Case 3
                lenPix = 27.5
            Case 4
                lenPix = 25
            Case 5
                lenPix = 22.5
            Case 6
                lenPix = 20
            Case 7
                lenPix = 17.5
            Case 8
                lenPix = 15
            Case 9
                lenPix = 12.5
            Case 10
                lenPix = 10
            ' Any zoomNum outside 0 to 10 falls back to the step-4 scale.
            Case Else
                lenPix = 25
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the beam list view. Row 0 is always the no-beam row with image 0, which makeBeam
    ''' and makeCantiBeam treat as delete mode. The remaining rows follow sortBeamName order and
    ''' show dati(0) x dati(1).
    ''' </summary>
    Private Sub initBeamLv()
        lvBeam.Items.Clear()

        Dim strIt() As String = {"梁なし", "( 削除用 )"}
        lvBeam.Items.Add(New ListViewItem(strIt, 0))

        If sumBeamList() > 0 Then
            For Each stdName As String In sortBeamName()
                Dim k As Integer = findBeamName(stdName)
                ' Only indexes above 0 are listed, so a name that findBeamName maps to 0 or below
                ' is skipped.
                If k > 0 Then
                    strIt(0) = listBeam(k).name
                    strIt(1) = CStr(listBeam(k).dati(0)) & " x " & CStr(listBeam(k).dati(1))
                    lvBeam.Items.Add(New ListViewItem(strIt, listBeam(k).imgIndex))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Uses the beam list's layout: row 0 is the delete row, then walls follow in sortWallName
    ''' order with their memo.
    ''' </summary>
    Private Sub initWallLv()
        lvWall.Items.Clear()

        Dim strIt() As String = {"壁なし", "( 削除用 )"}
        lvWall.Items.Add(New ListViewItem(strIt, 0))

        If sumWallList() > 0 Then
            For Each stdName As String In sortWallName()
                Dim k As Integer = findWallName(stdName)
                If k > 0 Then
                    strIt(0) = listWall(k).name
                    strIt(1) = listWall(k).memo
                    lvWall.Items.Add(New ListViewItem(strIt, listWall(k).imgIndex))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Slab sets follow the same pattern. Row 0 is delete mode for makeSlab and a no-op for
    ''' makeCantiSlab.
    ''' </summary>
    Private Sub initSlabSetLv()
        lvSlabSet.Items.Clear()

        Dim strIt() As String = {"床組なし", "( 削除用 )"}
        lvSlabSet.Items.Add(New ListViewItem(strIt, 0))

        If sumSlabSetList() > 0 Then
            For Each stdName As String In sortSlabSetName()
                Dim k As Integer = findSlabSetName(stdName)
                If k > 0 Then
                    strIt(0) = listSlabSet(k).name
                    strIt(1) = listSlabSet(k).memo
                    lvSlabSet.Items.Add(New ListViewItem(strIt, listSlabSet(k).imgIndex))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Places or removes a beam between two nodes on one grid line. Equal y values mean an
    ''' x-direction beam; otherwise it is a y-direction beam at x1. The start is the lower
    ''' coordinate and span is the step count, so (5,2) to (2,2) gives x0 2 and span 3. Returns -1
    ''' for no change, 0 after a removal, or the placed beam index.
    ''' </summary>
    Private Function makeBeam(x1 As Integer, y1 As Integer,
                              x2 As Integer, y2 As Integer) As Integer
        Dim result As Integer = -1
        Dim dir As Integer      '0: x-direction, 1: y-direction
        Dim x0 As Integer, span As Integer, y0 As Integer
        If y1 = y2 Then
            dir = 0
            If x1 < x2 Then
                x0 = x1
                span = x2 - x1
            Else
                x0 = x2
                span = x1 - x2
            End If
            y0 = y1
        Else
            dir = 1
            If y1 < y2 Then
                y0 = y1
                span = y2 - y1
            Else
                y0 = y2
                span = y1 - y2
            End If
            x0 = x1
        End If

        ' A row must be selected, since SelectedItems(0) is read even in delete mode. There the
        ' value is replaced by the beam stored at the start node.
        Dim newb As Integer = findBeamName(lvBeam.SelectedItems(0).Text)
        If lvBeam.Items(0).Selected Then
            newb = plan(x0, y0, 2 * dir)
            If newb > 0 Then
                ' Removal clears the start node's beam and span, and the wall in the same
                ' direction (layer 4 + dir) at that node.
                plan(x0, y0, 2 * dir) = 0
                plan(x0, y0, 2 * dir + 1) = 0
                plan(x0, y0, dir + 4) = 0
                listBeam(newb).used -= 1
                result = 0
                ' Spans are recomputed first, so the sweep below sees which bays lost their
                ' enclosure.
                setSlabSpan()
                setChanged(1)

                ' Any bay with no span in layer 7 or 8 loses its slab set in layer 6.
                For px = 0 To shape.xnum - 2
                    For py = 0 To shape.ynum - 2
                        If plan(px, py, 7) < 1 And plan(px, py, 8) < 1 Then
                            plan(px, py, 6) = 0
                        End If
                    Next
                Next

                ' Cantilever slabs hang from perimeter beams. An x-direction removal checks rows 0
                ' and ynum - 1 (layers 15, 16), a y-direction removal checks columns 0 and xnum -
                ' 1 (layers 17, 18), and slabs whose start node has no beam left are cleared.
                If dir = 0 Then
                    For px = 0 To shape.xnum - 2
                        If plan(px, 0, 0) = 0 Then plan(px, 0, 15) = 0
                        If plan(px, shape.ynum - 1, 0) = 0 Then plan(px, shape.ynum - 1, 16) = 0
                    Next
                Else
                    For py = 0 To shape.ynum - 2
                        If plan(0, py, 2) = 0 Then plan(0, py, 17) = 0
                        If plan(shape.xnum - 1, py, 2) = 0 Then plan(shape.xnum - 1, py, 18) = 0
                    Next
                End If
            End If
        Else
            ' Only type 0 beams are placed here; type 1 is what makeCantiBeam requires.
            If listBeam(newb).type = 0 Then
                plan(x0, y0, 2 * dir) = newb
                plan(x0, y0, 2 * dir + 1) = span
                If span > 1 Then
                    ' The start node holds the positive span and each inner node holds minus the
                    ' steps left to the far end. For span = 3 the nodes get 3, -2 and -1, so
                    ' Math.Abs of any entry is the distance to the beam's end, which getBeamSpanx
                    ' and getBeamSpany rely on.
                    Dim cjoint As Integer = -span
                    If dir = 0 Then
                        For i = x0 + 1 To x0 + span - 1
                            plan(i, y0, 0) = newb
                            cjoint += 1
                            plan(i, y0, 1) = cjoint
                        Next
                    Else
                        For i = y0 + 1 To y0 + span - 1
                            plan(x0, i, 2) = newb
                            cjoint += 1
                            plan(x0, i, 3) = cjoint
                        Next
                    End If
                End If
                listBeam(newb).used += 1
                result = newb
                ' Spans are recomputed after the write, so newly enclosed bays get layers 7 and 8
                ' at once.
                setSlabSpan()
                setChanged(1)
            Else
                showError("片持梁が選択されています")
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Places or removes a cantilever beam at a perimeter node. The delete sweep ties dir 1 to
    ''' column 0 and layer 17, dir 2 to column xnum - 1 and 18, dir 3 to row 0 and 15, and dir 4 to
    ''' row ynum - 1 and 16.
    ''' </summary>
    Private Function makeCantiBeam(x1 As Integer, y1 As Integer, dir As Integer) As Integer
        '戻り値は設置した梁の番号
        Dim result As Integer = -1
        If lvBeam.Items(0).Selected Then
            ' Cantilever beams sit in layers 11 to 14 (10 + dir), which makeCantiSlab and the
            ' sweeps below read.
            Dim oldb As Integer = plan(x1, y1, 10 + dir)
            If oldb > 0 Then
                plan(x1, y1, 10 + dir) = 0
                listBeam(oldb).used -= 1
                result = 0

                setChanged(1)

                ' After a removal, a cantilever slab on the edge is cleared when the cantilever
                ' beam at its edge beam's start or far end (start plus span entry) is now missing.
                ' This is the same trio that makeCantiSlab requires before placing.
                Select Case dir
                    Case 1
                        For i = 0 To shape.ynum - 2
                            If plan(0, i, 17) > 0 AndAlso
                                (plan(0, i, 11) = 0 Or plan(0, i + plan(0, i, 3), 11) = 0) Then
                                plan(0, i, 17) = 0
                            End If
                        Next
                    Case 2
                        Dim px As Integer = shape.xnum - 1
                        For i = 0 To shape.ynum - 2
                            If plan(px, i, 18) > 0 AndAlso
                                (plan(px, i, 12) = 0 Or plan(px, i + plan(px, i, 3), 12) = 0) Then
                                plan(px, i, 18) = 0
                            End If
                        Next
                    Case 3
                        For i = 0 To shape.xnum - 2
                            If plan(i, 0, 15) > 0 AndAlso
                                (plan(i, 0, 13) = 0 Or plan(i + plan(i, 0, 1), 0, 13) = 0) Then
                                plan(i, 0, 15) = 0
                            End If
                        Next
                    Case 4
                        Dim py As Integer = shape.ynum - 1
                        For i = 0 To shape.xnum - 2
                            If plan(i, py, 16) > 0 AndAlso
                                (plan(i, py, 14) = 0 Or plan(i + plan(i, py, 1), py, 14) = 0) Then
                                plan(i, py, 16) = 0
                            End If
                        Next
                End Select
            End If
            ' Delete mode always returns here, with -1 when the node held no cantilever beam.
            Return result
        End If

        Dim newb As Integer = findBeamName(lvBeam.SelectedItems(0).Text)
        If listBeam(newb).type = 1 Then

            Dim judge As Integer = 0, onEdge As Boolean
            ' A dir 1 or 2 beam must sit on column 0 or xnum - 1, and a dir 3 or 4 beam on row 0
            ' or ynum - 1.
            If dir < 3 Then
                onEdge = (x1 = 0 Or x1 = shape.xnum - 1)
            Else
                onEdge = (y1 = 0 Or y1 = shape.ynum - 1)
            End If
            If Not onEdge Then judge += 1

            If judge > 0 Then
                showError("片持ち梁を建物の外周部以外に配置することはできません")
                Return result
            End If

            plan(x1, y1, 10 + dir) = newb
            listBeam(newb).used += 1
            result = newb
            setChanged(1)
        Else
            showError("片持ち梁が選択されていません")
        End If
        Return result
    End Function

    ''' <summary>
    ''' Derives slab spans for each bay corner, meaning a node holding both an x and a y beam. sx is
    ''' the first node to the right with a y beam, and sy the first node above with an x beam. Only
    ''' when the beam runs on opposite sides match do layers 7 and 8 get the x and y spans in grid
    ''' steps; every other cell is reset to 0.
    ''' </summary>
    Private Sub setSlabSpan()
        Dim x As Integer, y As Integer
        Dim sx As Integer, sy As Integer
        Dim xp As Integer, yp As Integer, nx As Integer, ny As Integer
        For i As Integer = 0 To shape.xnum - 2
            For j As Integer = 0 To shape.ynum - 2
                plan(i, j, 7) = 0
                plan(i, j, 8) = 0
                If plan(i, j, 0) > 0 And plan(i, j, 2) > 0 Then
                    x = i : y = j
                    sx = -1 : sy = -1
                    For k As Integer = x + 1 To shape.xnum - 1
                        If plan(k, y, 2) > 0 Then
                            sx = k : Exit For
                        End If
                    Next
                    For k As Integer = y + 1 To shape.ynum - 1
                        If plan(x, k, 0) > 0 Then
                            sy = k : Exit For
                        End If
                    Next
                    If sx > x And sy > y Then
                        xp = getBeamSpanx(y, x, sx) : nx = getBeamSpanx(sy, x, sx)
                        yp = getBeamSpany(x, y, sy) : ny = getBeamSpany(sx, y, sy)
                        ' For example, a bottom beam reaching 2 steps but a top beam reaching only
                        ' 1 gives xp 2 and nx 1, so the bay gets no span.
                        If (xp = nx) And (yp = ny) Then
                            plan(i, j, 7) = xp : plan(i, j, 8) = yp
                        End If
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Walks x beams along row y from x1, jumping by the absolute span entry so that start and
    ''' inner nodes both land on the beam's end. Returns the distance reached at the first node
    ''' without a beam, or x2 - x1 once x reaches or passes x2. For example, a span-3 beam from x1
    ''' with x2 = x1 + 2 gives 2.
    ''' </summary>
    Private Function getBeamSpanx(y As Integer, x1 As Integer, x2 As Integer) As Integer
        Dim x As Integer = x1
        Do
            If plan(x, y, 0) > 0 Then
                x += Math.Abs(plan(x, y, 1))
            Else
                Return (x - x1)
            End If
        Loop While x < x2
        Return x2 - x1
    End Function

    ''' <summary>
    ''' Performs the getBeamSpanx walk along column x, using y-beam layers 2 and 3.
    ''' </summary>
    Private Function getBeamSpany(x As Integer, y1 As Integer, y2 As Integer) As Integer
        Dim y As Integer = y1
        Do
            If plan(x, y, 2) > 0 Then
                y += Math.Abs(plan(x, y, 3))
            Else
                Return (y - y1)
            End If
        Loop While y < y2
        Return y2 - y1
    End Function

    ''' <summary>
    ''' Sets or clears the wall in layer 4 + xy at a node. Deletion maps the stored index back
    ''' through its name before lowering the used count; placement writes the selected wall's index.
    ''' Returns -1, 0 or the index, as makeBeam does.
    ''' </summary>
    Private Function makeWall(x1 As Integer, y1 As Integer, xy As Integer) As Integer

        Dim result As Integer = -1
        If lvWall.Items(0).Selected Then
            If plan(x1, y1, 4 + xy) > 0 Then
                Dim idx As Integer = findWallName(listWall(plan(x1, y1, 4 + xy)).name)
                listWall(idx).used -= 1
                plan(x1, y1, 4 + xy) = 0
                setChanged(1)
                result = 0
            End If
        Else
            Dim idx As Integer = findWallName(lvWall.SelectedItems(0).Text)
            plan(x1, y1, 4 + xy) = idx
            listWall(idx).used += 1
            setChanged(1)
            result = idx
        End If
        Return result
    End Function

    ''' <summary>
    ''' User loads follow the wall pattern in layer 9 + xy, counting use in listUserLoad.
    ''' </summary>
    Private Function makeBeamLoad(x1 As Integer, y1 As Integer, xy As Integer) As Integer

        Dim result As Integer = -1
        If lvUserLoad.Items(0).Selected Then
            If plan(x1, y1, 9 + xy) > 0 Then
                Dim idx As Integer = findUserLoadName(listUserLoad(plan(x1, y1, 9 + xy)).name)
                listUserLoad(idx).used -= 1
                plan(x1, y1, 9 + xy) = 0
                setChanged(1)
                result = 0
            End If
        Else
            Dim idx As Integer = findUserLoadName(lvUserLoad.SelectedItems(0).Text)
            plan(x1, y1, 9 + xy) = idx
            listUserLoad(idx).used += 1
            setChanged(1)
            result = idx
        End If
        Return result
    End Function

    ''' <summary>
    ''' Sets or clears the slab set in a bay's layer 6. A bay with rect = 0 refuses sets with
    ''' nonzero dati(0). Only type 0 sets are placed; type 1 sets are the ones makeCantiSlab
    ''' accepts.
    ''' </summary>
    Private Function makeSlab(x1 As Integer, y1 As Integer, rect As Integer) As Integer
        Dim result As Integer = -1

        If lvSlabSet.Items(0).Selected Then
            If plan(x1, y1, 6) > 0 Then
                Dim idx As Integer = findSlabSetName(listSlabSet(plan(x1, y1, 6)).name)
                listSlabSet(idx).used -= 1
                plan(x1, y1, 6) = 0
                setChanged(1)
                result = 0
            End If
        Else
            Dim idx As Integer = findSlabSetName(lvSlabSet.SelectedItems(0).Text)
            If rect = 0 And listSlabSet(idx).dati(0) <> 0 Then
                '非長方形・小梁あり床組は不可
                showError("非長方形の床組に小梁を配置することはできません")
            Else
                If listSlabSet(idx).type = 0 Then
                    plan(x1, y1, 6) = idx
                    listSlabSet(idx).used += 1
                    setChanged(1)
                    result = idx
                Else
                    showError("ここに片持ち床を配置することはできません")
                End If
            End If

        End If

        Return result
    End Function

    ''' <summary>
    ''' Places a cantilever slab along a perimeter edge, with dir chosen as in makeCantiBeam. yn
    ''' gives the start node on an x edge and xn on a y edge; a negative value returns -1. Delete
    ''' mode also returns -1 without changes.
    ''' </summary>
    Private Function makeCantiSlab(dir As Integer, xn As Integer, yn As Integer) As Integer
        Dim result As Integer = -1
        If lvSlabSet.Items(0).Selected Then Return result

        If dir <= 2 And yn < 0 Then Return result
        If dir >= 3 And xn < 0 Then Return result

        Dim beamn As Integer, carryn As Integer, forward As Integer
        Dim dmove As Integer = 0
        ' Each case reads three members: the edge beam at the start node, the cantilever beam
        ' there, and the cantilever beam at the edge beam's far end, found by adding the start
        ' node's span entry.
        Select Case dir
            Case 1
                beamn = plan(0, yn, 2)
                carryn = plan(0, yn, 11)
                forward = plan(0, yn + plan(0, yn, 3), 11)
                ' dmove is the difference between the shape2 moves at the two ends, and a nonzero
                ' value means the edge line slants. For example, moves 0 and 300 give -300 and the
                ' slab is refused.
                If shape2.dir = 1 Then dmove = shape2.move(0, yn) - shape2.move(0, yn + plan(0, yn, 3))
            Case 2
                beamn = plan(shape.xnum - 1, yn, 2)
                carryn = plan(shape.xnum - 1, yn, 12)
                forward = plan(shape.xnum - 1, yn + plan(shape.xnum - 1, yn, 3), 12)
                If shape2.dir = 1 Then dmove = shape2.move(shape.xnum - 1, yn) - shape2.move(shape.xnum - 1, yn + plan(shape.xnum - 1, yn, 3))
            Case 3
                beamn = plan(xn, 0, 0)
                carryn = plan(xn, 0, 13)
                forward = plan(xn + plan(xn, 0, 1), 0, 13)
                If shape2.dir = 2 Then dmove = shape2.move(xn, 0) - shape2.move(xn + plan(xn, 0, 1), 0)
            Case 4
                beamn = plan(xn, shape.ynum - 1, 0)
                carryn = plan(xn, shape.ynum - 1, 14)
                forward = plan(xn + plan(xn, shape.ynum - 1, 1), shape.ynum - 1, 14)
                If shape2.dir = 2 Then dmove = shape2.move(xn, shape.ynum - 1) - shape2.move(xn + plan(xn, shape.ynum - 1, 1), shape.ynum - 1)
            Case Else
                Return result
        End Select

        If dmove <> 0 Then
            showError("傾斜軸に沿った片持床は配置できません")
            Return result
        End If

        ' All three members must exist. A set that is not type 1 returns -1 without any message.
        If beamn > 0 And carryn > 0 And forward > 0 Then
            Dim newSlab As Integer = findSlabSetName(lvSlabSet.SelectedItems(0).Text)
            If listSlabSet(newSlab).type = 1 Then
                Select Case dir
                    Case 1
                        plan(0, yn, 17) = newSlab
                    Case 2
                        plan(shape.xnum - 1, yn, 18) = newSlab
                    Case 3
                        plan(xn, 0, 15) = newSlab
                    Case 4
                        plan(xn, shape.ynum - 1, 16) = newSlab
                End Select
                result = newSlab
                listSlabSet(newSlab).used += 1
                setChanged(1)
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Rebuilds the user load list, with row 0 as the delete row that makeBeamLoad reads.
    ''' </summary>
    Private Sub initUserLoadLv()
        lvUserLoad.Items.Clear()

        Dim strIt() As String = {"荷重なし", "( 削除用 )"}
        lvUserLoad.Items.Add(New ListViewItem(strIt, 0))

        If sumUserLoadList() > 0 Then
            For Each stdName As String In sortUserLoadName()
                Dim k As Integer = findUserLoadName(stdName)
                If k > 0 Then
                    strIt(0) = listUserLoad(k).name
                    strIt(1) = listUserLoad(k).memo
                    lvUserLoad.Items.Add(New ListViewItem(strIt, listUserLoad(k).imgIndex))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Treats the model as empty when any axis has no grid lines or its first span length is 0.
    ''' setScale and initTarget stop on this result.
    ''' </summary>
    Private Function isEmpty() As Boolean
        If shape.xnum = 0 Or shape.ynum = 0 Or shape.znum = 0 Then Return True
        If shape.xlen(0) = 0 Or shape.ylen(0) = 0 Or shape.zlen(0) = 0 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Clears picCanvas by drawing through CreateGraphics. The control does not keep this fill, so
    ''' it lasts only until the next repaint.
    ''' </summary>
    Private Sub clearCanvas()
        Dim g As Graphics
        g = picCanvas.CreateGraphics
        g.Clear(colorCanvas)
        g.Dispose()
    End Sub

End Class
