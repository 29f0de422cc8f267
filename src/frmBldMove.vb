''' <summary>
''' Dialog for choosing a movement direction (none, X or Y) and one integer offset per grid point,
''' then writing them back to shape2. Load copies shape2.dir and shape2.move into the radio buttons
''' and one list row per X/Y grid pair, and edits change only that list through frmEditMove. OK
''' rebuilds the offsets from the list, checks that every adjusted span stays at least 1 long, and
''' only then stores direction, offsets and min/max extents, counting changes in edited. Switching
''' direction clears every listed offset to 0.
''' </summary>
Public Class frmBldMove

    Dim moveDir As Integer

    ''' <summary>
    ''' Number of stored values that differed from shape2 on the last successful OK, with the
    ''' direction counting as one; reset at the start of each OK click.
    ''' </summary>
    Public edited = 0

    Private Sub frmBldMove_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Checking a radio fires the shared CheckedChanged handler while the list is still empty,
        ' so its reset-to-0 touches no rows; any dir other than 0 or 1 selects radMove2.
        If shape2.dir = 0 Then
            radMove0.Checked = True
        ElseIf shape2.dir = 1 Then
            radMove1.Checked = True
        Else
            radMove2.Checked = True
        End If

        ' moveDir tracks the radio choice; shape2.dir is written only in btnOk_Click.
        moveDir = shape2.dir

        Dim item(2) As String
        ' Rows are added X-major, one per (i, j), so row index = i * ynum + j; btnOk_Click relies
        ' on this order to map rows back to array cells.
        For i As Integer = 0 To shape.xnum - 1
            item(0) = shape.xname(i)
            For j As Integer = 0 To shape.ynum - 1
                item(1) = shape.yname(j)
                item(2) = shape2.move(i, j)
                lvMove.Items.Add(New ListViewItem(item))
            Next
        Next

        setStatus()

        If colorMode > 0 Then
            setDarkMode()
        End If
    End Sub

    Private Sub setDarkMode()
        Dim bgColor = Color.FromArgb(56, 56, 56)
        Dim lbColor = Color.FromArgb(64, 64, 64)
        Dim txtColor = Color.White
        Dim linkColor = Color.FromArgb(102, 158, 255)

        Me.BackColor = bgColor
        Me.ForeColor = txtColor
        ' Link labels and list views are recolored through the lists MainModule returns, and each
        ' control is cast to that type.
        For Each cntl As Control In MainModule.allLinkLabel(Me)
            CType(cntl, LinkLabel).LinkColor = linkColor
        Next
        For Each cntl As Control In MainModule.allListView(Me)
            CType(cntl, ListView).BackColor = lbColor
            CType(cntl, ListView).ForeColor = txtColor
        Next
        MainModule.setDarkButton(btnOk)
        MainModule.setDarkButton(btnCancel)
    End Sub

    Private Sub setStatus()
        lnkUpdate.Enabled = False
        ' Editing is offered only when a direction is chosen and a row is selected; showEditMove
        ' repeats the same test.
        If moveDir > 0 And lvMove.SelectedItems.Count > 0 Then
            lnkUpdate.Enabled = True
        End If
    End Sub

    Private Sub showEditMove()
        If moveDir > 0 And lvMove.SelectedItems.Count > 0 Then
            Dim item = lvMove.SelectedItems(0)
            ' The edit dialog changes only the list text, so shape2 stays untouched until OK, and
            ' Cancel on this form discards every edit.
            Dim dlg As New frmEditMove
            dlg.lblPos.Text = item.SubItems(0).Text + " / " + item.SubItems(1).Text
            dlg.lblDir.Text = If(moveDir = 1, "X", "Y")
            dlg.txtMove.Text = item.SubItems(2).Text
            If dlg.ShowDialog = DialogResult.OK Then
                item.SubItems(2).Text = dlg.value
            End If
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        edited = 0

        ' Bounds maxAxis give indices 0 to maxAxis per axis, as shape2.move. With no direction
        ' chosen the array stays all zero, so every stored offset becomes 0.
        Dim move(maxAxis, maxAxis) As Integer
        If moveDir > 0 Then
            For i As Integer = 0 To lvMove.Items.Count - 1
                ' Inverts the load order, e.g. with ynum = 3, row 4 gives ix = 1 and iy = 1.
                Dim ix As Integer = i \ shape.ynum
                Dim iy As Integer = i Mod shape.ynum
                Dim item = lvMove.Items(i)
                move(ix, iy) = CInt(item.SubItems(2).Text)
            Next
            If moveDir = 1 Then
                For j As Integer = 0 To shape.ynum - 1
                    For i As Integer = 0 To shape.xnum - 2
                        Dim len As Integer
                        ' The span between grid lines i and i+1 shifts by both ends' offsets, e.g.
                        ' xlen 10, move(i) 4, move(i+1) -6 gives 0, which is rejected and leaves
                        ' the dialog open with nothing stored.
                        len = shape.xlen(i) - move(i, j) + move(i + 1, j)
                        If len < 1 Then
                            showError("X方向の移動量がスパン長を超えています")
                            Exit Sub
                        End If
                    Next
                Next
            Else
                For i As Integer = 0 To shape.xnum - 1
                    For j As Integer = 0 To shape.ynum - 2
                        Dim len As Integer
                        ' Same check along Y, with offsets applied between lines j and j+1 of each
                        ' X column.
                        len = shape.ylen(j) - move(i, j) + move(i, j + 1)
                        If len < 1 Then
                            showError("Y方向の移動量がスパン長を超えています")
                            Exit Sub
                        End If
                    Next
                Next
            End If
        End If

        ' The direction is stored only once the offsets pass.
        If moveDir <> shape2.dir Then
            edited += 1
            shape2.dir = moveDir
        End If

        For i As Integer = 0 To shape.xnum - 1
            For j As Integer = 0 To shape.ynum - 1
                If move(i, j) <> shape2.move(i, j) Then
                    edited += 1
                    shape2.move(i, j) = move(i, j)
                End If
            Next
        Next

        ' Starting at 0 keeps min at or below 0 and max at or above 0; min is taken from the first
        ' axis line only and max from the last.

        shape2.minMovex = 0
        shape2.minMovey = 0
        shape2.maxMovex = 0
        shape2.maxMovey = 0
        ' For X moves only the first and last X lines bound the extent, e.g. offsets -2 and 3 on
        ' them give minMovex -2 and maxMovex 3.
        If moveDir = 1 Then
            For j As Integer = 0 To shape.ynum - 1
                If move(0, j) < shape2.minMovex Then
                    shape2.minMovex = move(0, j)
                End If
                If move(shape.xnum - 1, j) > shape2.maxMovex Then
                    shape2.maxMovex = move(shape.xnum - 1, j)
                End If
            Next
        ElseIf moveDir = 2 Then
            For i As Integer = 0 To shape.xnum - 1
                If move(i, 0) < shape2.minMovey Then
                    shape2.minMovey = move(i, 0)
                End If
                If move(i, shape.ynum - 1) > shape2.maxMovey Then
                    shape2.maxMovey = move(i, shape.ynum - 1)
                End If
            Next
        End If

        For i As Integer = 0 To shape.xnum - 1
            For j As Integer = 0 To shape.ynum - 1
                shape2.move(i, j) = move(i, j)
            Next
        Next

        ' Setting DialogResult closes the modal form and hands OK back to the caller; error paths
        ' exit before this, so the form stays open.
        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub radMove0_CheckedChanged(sender As Object, e As EventArgs) Handles radMove0.CheckedChanged, radMove1.CheckedChanged, radMove2.CheckedChanged
        Dim dir = 0
        If radMove1.Checked Then
            dir = 1
        ElseIf radMove2.Checked Then
            dir = 2
        End If
        ' Offsets belong to one direction, so any change of direction zeroes all rows; reselecting
        ' the same direction keeps them.
        If dir <> moveDir Then
            For i As Integer = 0 To lvMove.Items.Count - 1
                lvMove.Items(i).SubItems(2).Text = "0"
            Next
            moveDir = dir
            setStatus()
        End If
    End Sub

    Private Sub lnkUpdate_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkUpdate.LinkClicked
        showEditMove()
    End Sub

    Private Sub lvMove_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvMove.SelectedIndexChanged
        setStatus()
    End Sub

    Private Sub lvMove_DoubleClick(sender As Object, e As EventArgs) Handles lvMove.DoubleClick
        showEditMove()
    End Sub

End Class

''' <summary>
''' Overrides toolstrip border drawing with an empty body, so the renderer's border is never
''' painted.
''' </summary>
Friend Class CustomRenderer
    Inherits ToolStripProfessionalRenderer
    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)

    End Sub
End Class
