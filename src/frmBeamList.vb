''' <summary>
''' Edits the beam list. Selecting a row loads its entry into the fields through showEntry. btnAdd
''' and 変更 pass checkName, write the fields back through putEntry and refill the list with initLv.
''' cur holds the selected list index, and setStatus uses it to enable 変更 and 削除. Deletion only
''' marks the entry used = -1, so every list index stays stable. barIndex maps the six bar-count
''' cells onto pairs of dati slots.
''' </summary>
Public Class frmBeamList

    ''' <summary>
    ''' The entry selected in the list (0 : none). 変更 and 削除 act on it.
    ''' </summary>
    Dim cur As Integer = 0
    ''' <summary>
    ''' Bar-count cells, row by row: 上端 左端・中央・右端, then 下端. Cell c holds "n1/n2" of
    ''' dati(3 + 4 * (c Mod 3) + 2 * (c \ 3)) and the next index (2段目).
    ''' </summary>
    Dim bars() As TextBox

    Private Sub frmBeamList_Load(sender As Object, e As EventArgs) Handles Me.Load
        bars = {txtBar0, txtBar1, txtBar2, txtBar3, txtBar4, txtBar5}
        ' The fields start with the defaults initBeamList gives the next entry.
        Dim n As Integer = listBeam.Count
        ' initBeamList(n) gives entry n its defaults only so showEntry can display them; the array
        ' is then cut back to n entries, so nothing is added until btnAdd.
        initBeamList(n)
        showEntry(n)
        ReDim Preserve listBeam(n - 1)

        initLv(0)

        If colorMode > 0 Then setDarkDialog(Me)
    End Sub

    Private Sub initLv(ByVal sel As Integer)
        fillList(lvList, If(sumBeamList() > 0, sortBeamName(), Nothing), AddressOf findBeamName,
                 Function(k) listBeam(k).dati(0) & " x " & listBeam(k).dati(1), sel)
        cur = sel
        setStatus()
    End Sub

    Private Sub setStatus()
        btnUpdate.Enabled = cur > 0
        btnDelete.Enabled = cur > 0
        ' Length input is open only for type 1; with chkSame checked, only the left-end cells (c =
        ' 0 and 3) stay editable.
        txtL.Enabled = cboType.SelectedIndex = 1
        For c As Integer = 0 To 5
            bars(c).Enabled = c Mod 3 = 0 Or Not chkSame.Checked
        Next
    End Sub

    Private Function barIndex(ByVal c As Integer) As Integer
        ' Cells 0 to 5 map to dati 3, 7, 11, 5, 9, 13, each with the next slot as its second row:
        ' 上端 uses 3–4, 7–8, 11–12 and 下端 uses 5–6, 9–10, 13–14.
        Return 3 + 4 * (c Mod 3) + 2 * (c \ 3)
    End Function

    Private Sub showEntry(ByVal k As Integer)
        With listBeam(k)
            txtName.Text = .name
            cboType.SelectedIndex = .type
            txtB.Text = .dati(0)
            txtD.Text = .dati(1)
            txtL.Text = .dati(20)
            cboBar.SelectedIndex = .dati(2)
            For c As Integer = 0 To 5
                Dim a As Integer = barIndex(c)
                ' A second-row count of 0 is left out, so dati 4 and 2 show as "4/2" and 4 and 0
                ' show as "4".
                bars(c).Text = .dati(a) & If(.dati(a + 1) > 0, "/" & .dati(a + 1), "")
            Next
            chkSame.Checked = .dati(18) > 0
            cboSt.SelectedIndex = .dati(15)
            txtStN.Text = .dati(16)
            txtStP.Text = .dati(17)
        End With
    End Sub

    Private Sub putEntry(ByVal k As Integer)
        With listBeam(k)
            .name = Trim(txtName.Text)
            .type = cboType.SelectedIndex
            .imgIndex = .type + 1
            .dati(0) = strToInt(txtB.Text)
            .dati(1) = strToInt(txtD.Text)
            .dati(20) = strToInt(txtL.Text)
            .dati(2) = cboBar.SelectedIndex
            .dati(18) = If(chkSame.Checked, 1, 0)
            ' TCalcMat reads all twelve counts as stored, so "same as left" is written out here.
            For c As Integer = 0 To 5
                ' With chkSame checked, cells 1 and 2 read cell 0 and cells 4 and 5 read cell 3;
                ' text without a slash stores a second row of 0.
                Dim p() As String = Split(bars(If(chkSame.Checked, c - c Mod 3, c)).Text, "/")
                .dati(barIndex(c)) = strToInt(p(0))
                .dati(barIndex(c) + 1) = If(p.Length > 1, strToInt(p(1)), 0)
            Next
            .dati(15) = cboSt.SelectedIndex
            .dati(16) = strToInt(txtStN.Text)
            .dati(17) = strToInt(txtStP.Text)
        End With
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim name As String = Trim(txtName.Text)
        If Not checkName(name, findBeamName(name), 0) Then Exit Sub
        Dim n As Integer = listBeam.Count
        ' The name is checked with self 0, so any live entry with the same name refuses it; the
        ' new entry takes the next index and initLv selects it.
        initBeamList(n)
        putEntry(n)
        initLv(n)
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Dim name As String = Trim(txtName.Text)
        If Not checkName(name, findBeamName(name), cur) Then Exit Sub
        putEntry(cur)
        initLv(cur)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If Not checkUnused(0, cur) Then Exit Sub
        ' The entry stays in the array marked used = -1, so other entries keep their indexes and
        ' stored references to them.
        listBeam(cur).used = -1
        initLv(0)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub lvList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvList.SelectedIndexChanged
        cur = 0
        If lvList.SelectedItems.Count > 0 Then
            ' Tag holds the list index that fillList stored, not the row position in the view.
            cur = lvList.SelectedItems(0).Tag
            showEntry(cur)
        End If
        setStatus()
    End Sub

    Private Sub cboType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboType.SelectedIndexChanged, chkSame.CheckedChanged
        setStatus()
    End Sub

End Class
