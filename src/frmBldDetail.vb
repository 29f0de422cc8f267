''' <summary>
''' Edits the design conditions. Load copies per-level values from shape into the level grid and the
''' shape.dati settings into the controls; btnOk copies them back into the same slots and returns
''' OK. The grid lists levels top down, so row r stands for level znum - 1 - r. The three method
''' pickers decide whether their grid columns accept direct input.
''' </summary>
Public Class frmBldDetail

    Private Sub frmBldDetail_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Levels are listed from the top down, as printBasic prints them; level 0 has no floor
        ' area for the wall check.
        For i As Integer = shape.znum - 1 To 0 Step -1
            ' Level 0's area cell is left blank here and btnOk never reads it back.
            dgvLevel.Rows.Add(shape.zname(i), If(i > 0, dblToStr(shape.area(i), 2), ""),
                              CStr(shape.stdBeam(i)), CStr(shape.stdSlab(i)))
        Next
        ' The last row is level 0, so its area cell cannot be edited.
        dgvLevel.Rows(shape.znum - 1).Cells(1).ReadOnly = True

        ' Any nonzero stored mode shows as index 1; setting these fires
        ' cboArea_SelectedIndexChanged, which gives the columns their read-only state.
        cboArea.SelectedIndex = If(shape.dati(0) = 0, 0, 1)
        cboBeam.SelectedIndex = If(shape.dati(1) = 0, 0, 1)
        cboSlab.SelectedIndex = If(shape.dati(2) = 0, 0, 1)
        ' dati(3) holds the value times 100, so 100 shows as "1.00"; btnOk reverses the scaling.
        txtZ.Text = (0.01 * shape.dati(3)).ToString("0.00")
        txtRc.Text = CStr(shape.dati(4))
        txtWallFin.Text = CStr(shape.dati(5))
        txtBeamFin.Text = CStr(shape.dati(6))
        txtFc.Text = CStr(shape.dati(7))
        cboBar.SelectedIndex = shape.dati(8)
        cboTorsion.SelectedIndex = shape.dati(9)
        cboMomentPos.SelectedIndex = shape.dati(10)
        cboBaseStress.SelectedIndex = shape.dati(11)
        cboSnow.SelectedIndex = shape.dati(12)
        txtSnowDepth.Text = CStr(shape.dati(13))
        txtSnowWeight.Text = CStr(shape.dati(14))
        txtGl.Text = CStr(shape.dati(15))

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
        dgvLevel.EnableHeadersVisualStyles = False
        dgvLevel.BackgroundColor = bgColor
        dgvLevel.ColumnHeadersDefaultCellStyle.BackColor = bgColor
        dgvLevel.ColumnHeadersDefaultCellStyle.ForeColor = txtColor
        dgvLevel.DefaultCellStyle.BackColor = lbColor
        dgvLevel.DefaultCellStyle.ForeColor = txtColor
        MainModule.setDarkButton(btnOk)
        MainModule.setDarkButton(btnCancel)
    End Sub

    ' The direct-input columns are editable only while direct input is chosen.
    Private Sub cboArea_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboArea.SelectedIndexChanged, cboBeam.SelectedIndexChanged, cboSlab.SelectedIndexChanged
        colArea.ReadOnly = cboArea.SelectedIndex = 0
        colBeam.ReadOnly = cboBeam.SelectedIndex = 0
        colSlab.ReadOnly = cboSlab.SelectedIndex = 0
        ' Locked again after the column change, so level 0's area stays unset whatever cboArea
        ' picks.
        dgvLevel.Rows(shape.znum - 1).Cells(1).ReadOnly = True
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Commits the cell still being edited, so its typed value is the one read below.
        dgvLevel.EndEdit()

        For i As Integer = 0 To shape.znum - 1
            ' Row r shows level znum - 1 - r.
            Dim row As DataGridViewRow = dgvLevel.Rows(shape.znum - 1 - i)
            ' Level 0 keeps its stored area; an emptied cell reaches strToDbl as "" through
            ' Convert.ToString.
            If i > 0 Then shape.area(i) = strToDbl(Convert.ToString(row.Cells(1).Value))
            shape.stdBeam(i) = strToInt(Convert.ToString(row.Cells(2).Value))
            shape.stdSlab(i) = strToInt(Convert.ToString(row.Cells(3).Value))
        Next
        shape.dati(0) = cboArea.SelectedIndex
        shape.dati(1) = cboBeam.SelectedIndex
        shape.dati(2) = cboSlab.SelectedIndex
        ' Entered as a decimal and kept as an integer times 100: "0.85" is stored as 85.
        shape.dati(3) = CInt(100 * strToDbl(txtZ.Text))
        shape.dati(4) = strToInt(txtRc.Text)
        shape.dati(5) = strToInt(txtWallFin.Text)
        shape.dati(6) = strToInt(txtBeamFin.Text)
        shape.dati(7) = strToInt(txtFc.Text)
        shape.dati(8) = cboBar.SelectedIndex
        shape.dati(9) = cboTorsion.SelectedIndex
        shape.dati(10) = cboMomentPos.SelectedIndex
        shape.dati(11) = cboBaseStress.SelectedIndex
        shape.dati(12) = cboSnow.SelectedIndex
        shape.dati(13) = strToInt(txtSnowDepth.Text)
        shape.dati(14) = strToInt(txtSnowWeight.Text)
        shape.dati(15) = strToInt(txtGl.Text)

        Me.DialogResult = DialogResult.OK
    End Sub

End Class
