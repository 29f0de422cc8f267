''' <summary>
''' Edits the building grid: the X, Y and level counts, each axis or level name, the spans between
''' neighbours, the basement flag and the height. Each count picker resizes its grid through
''' setRows. Load sets those pickers last, after filling rows from shape, so the grids match the
''' stored counts, or two rows for a new model. btnOk checks every grid before it writes anything to
''' shape.
''' </summary>
Public Class frmBldInfo

    Private Sub frmBldInfo_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Rows follow the axis counts: row i holds axis (or level) i, and its span is the length to
        ' the next one, so the last row has none.
        For i As Integer = 2 To maxAxis
            ' Picker index i stands for a count of i + 2, so index 0 is the smallest count, 2.
            cboXnum.Items.Add(CStr(i))
            cboYnum.Items.Add(CStr(i))
        Next
        For i As Integer = 2 To maxFloor
            cboZnum.Items.Add(CStr(i))
        Next

        ' xnum 0 marks a model with no grid yet; its rows come from setRows instead.
        If shape.xnum > 0 Then
            For i As Integer = 0 To shape.xnum - 1
                dgvX.Rows.Add(shape.xname(i), If(i < shape.xnum - 1, CStr(shape.xlen(i)), ""))
            Next
            For i As Integer = 0 To shape.ynum - 1
                dgvY.Rows.Add(shape.yname(i), If(i < shape.ynum - 1, CStr(shape.ylen(i)), ""))
            Next
            For i As Integer = 0 To shape.znum - 1
                dgvZ.Rows.Add(shape.zname(i), If(i < shape.znum - 1, CStr(shape.zlen(i)), ""))
            Next
            chkBasement.Checked = shape.basement > 0
            txtHeight.Text = dblToStr(shape.height)
        End If
        ' Setting the index fires the count handler; for a new model, 0 axes becomes index 0,
        ' which makes setRows add two rows.
        cboXnum.SelectedIndex = Math.Max(shape.xnum, 2) - 2
        cboYnum.SelectedIndex = Math.Max(shape.ynum, 2) - 2
        cboZnum.SelectedIndex = Math.Max(shape.znum, 2) - 2

        If colorMode > 0 Then
            setDarkMode()
        End If
    End Sub

    Private Sub setDarkMode()
        Dim bgColor = Color.FromArgb(56, 56, 56)
        Dim lbColor = Color.FromArgb(64, 64, 64)
        Dim txtColor = Color.White

        Me.BackColor = bgColor
        Me.ForeColor = txtColor
        For Each cntl As Control In MainModule.allComboBox(Me)
            CType(cntl, ComboBox).FlatStyle = FlatStyle.Flat
            CType(cntl, ComboBox).BackColor = lbColor
            CType(cntl, ComboBox).ForeColor = txtColor
        Next
        For Each cntl As Control In MainModule.allTextBox(Me)
            CType(cntl, TextBox).BackColor = lbColor
            CType(cntl, TextBox).ForeColor = txtColor
        Next
        For Each dgv As DataGridView In {dgvX, dgvY, dgvZ}
            dgv.EnableHeadersVisualStyles = False
            dgv.BackgroundColor = bgColor
            dgv.ColumnHeadersDefaultCellStyle.BackColor = bgColor
            dgv.ColumnHeadersDefaultCellStyle.ForeColor = txtColor
            dgv.DefaultCellStyle.BackColor = lbColor
            dgv.DefaultCellStyle.ForeColor = txtColor
        Next
        MainModule.setDarkButton(btnOk)
        MainModule.setDarkButton(btnCancel)
    End Sub

    Private Sub setRows(dgv As DataGridView, n As Integer, prefix As String)
        ' Rows past n are dropped from the end, so the names and spans entered in the kept rows
        ' survive a count change.
        Do While dgv.Rows.Count > n
            dgv.Rows.RemoveAt(dgv.Rows.Count - 1)
        Loop
        Do While dgv.Rows.Count < n
            ' New rows are named from the prefix and row number: growing dgvX from 3 to 5 rows
            ' adds X4 and X5, while levels get bare numbers.
            dgv.Rows.Add(prefix & CStr(dgv.Rows.Count + 1), "")
        Loop
        For i As Integer = 0 To n - 1
            ' Only the last row's span is read-only and blanked, since no axis follows it; a row
            ' that was last before becomes editable again with its empty span.
            dgv.Rows(i).Cells(1).ReadOnly = i = n - 1
        Next
        dgv.Rows(n - 1).Cells(1).Value = ""
    End Sub

    Private Sub cboXnum_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboXnum.SelectedIndexChanged
        setRows(dgvX, cboXnum.SelectedIndex + 2, "X")
    End Sub

    Private Sub cboYnum_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboYnum.SelectedIndexChanged
        setRows(dgvY, cboYnum.SelectedIndex + 2, "Y")
    End Sub

    Private Sub cboZnum_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboZnum.SelectedIndexChanged
        setRows(dgvZ, cboZnum.SelectedIndex + 2, "")
    End Sub

    Private Function cell(dgv As DataGridView, i As Integer, c As Integer) As String
        ' An emptied cell holds Nothing or DBNull; both read as "".
        Return Convert.ToString(dgv.Rows(i).Cells(c).Value)
    End Function

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim grids() As DataGridView = {dgvX, dgvY, dgvZ}
        For Each dgv As DataGridView In grids
            dgv.EndEdit()
            For i As Integer = 0 To dgv.Rows.Count - 1
                ' invalidName shows its own error; the dialog stays open with nothing stored.
                If invalidName(cell(dgv, i, 0)) Then Exit Sub
                ' Every span except the last row's must read as at least 1.
                If i < dgv.Rows.Count - 1 AndAlso strToInt(cell(dgv, i, 1)) < 1 Then
                    showError("スパンと階高を入力してください")
                    Exit Sub
                End If
            Next
        Next

        ' The row counts become the new counts; the span slot of the last row in xlen, ylen and
        ' zlen is not written.
        shape.xnum = dgvX.Rows.Count
        shape.ynum = dgvY.Rows.Count
        shape.znum = dgvZ.Rows.Count
        For i As Integer = 0 To shape.xnum - 1
            shape.xname(i) = cell(dgvX, i, 0)
            If i < shape.xnum - 1 Then shape.xlen(i) = strToInt(cell(dgvX, i, 1))
        Next
        For i As Integer = 0 To shape.ynum - 1
            shape.yname(i) = cell(dgvY, i, 0)
            If i < shape.ynum - 1 Then shape.ylen(i) = strToInt(cell(dgvY, i, 1))
        Next
        For i As Integer = 0 To shape.znum - 1
            shape.zname(i) = cell(dgvZ, i, 0)
            If i < shape.znum - 1 Then shape.zlen(i) = strToInt(cell(dgvZ, i, 1))
        Next
        shape.basement = If(chkBasement.Checked, 1, 0)
        shape.height = strToDbl(txtHeight.Text)

        Me.DialogResult = DialogResult.OK
    End Sub

End Class
