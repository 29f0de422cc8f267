''' <summary>
''' Edits the list of secondary-beam entries listSubBeam. The fields show one entry; 追加 appends
''' them, 変更 overwrites the selected entry cur and 削除 marks it deleted. dati holds the values of
''' txtB and txtD, a wall flag and three wall sizes, and the list shows the first two as B x D
''' beside each name. putEntry keeps the three wall sizes even when the wall box is unchecked.
''' </summary>
Public Class frmSubBeamList

    ''' <summary>
    ''' The entry selected in the list (0 : none). 変更 and 削除 act on it.
    ''' </summary>
    Dim cur As Integer = 0

    Private Sub frmSubBeamList_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The fields start with the defaults initSubBeamList gives the next entry.
        Dim n As Integer = listSubBeam.Count
        initSubBeamList(n)
        showEntry(n)
        ' Drops the index-n entry that only filled the fields, so listSubBeam keeps its n entries.
        ReDim Preserve listSubBeam(n - 1)

        initLv(0)

        If colorMode > 0 Then setDarkDialog(Me)
    End Sub

    Private Sub initLv(ByVal sel As Integer)
        fillList(lvList, If(sumSubBeamList() > 0, sortSubBeamName(), Nothing), AddressOf findSubBeamName,
                 Function(k) listSubBeam(k).dati(0) & " x " & listSubBeam(k).dati(1), sel)
        cur = sel
        setStatus()
    End Sub

    Private Sub setStatus()
        btnUpdate.Enabled = cur > 0
        btnDelete.Enabled = cur > 0
        ' The wall sizes take input only while the wall box is checked, but the values in them
        ' stay.
        txtWT.Enabled = chkWall.Checked
        txtWL.Enabled = chkWall.Checked
        txtWO.Enabled = chkWall.Checked
    End Sub

    Private Sub showEntry(ByVal k As Integer)
        With listSubBeam(k)
            txtName.Text = .name
            txtB.Text = .dati(0)
            txtD.Text = .dati(1)
            chkWall.Checked = .dati(2) > 0
            txtWT.Text = .dati(3)
            txtWL.Text = .dati(4)
            txtWO.Text = .dati(5)
        End With
    End Sub

    Private Sub putEntry(ByVal k As Integer)
        With listSubBeam(k)
            .name = Trim(txtName.Text)
            .dati(0) = strToInt(txtB.Text)
            .dati(1) = strToInt(txtD.Text)
            .dati(2) = If(chkWall.Checked, 1, 0)
            ' These three are stored as typed whatever chkWall says; only dati(2) records whether
            ' the wall is used.
            .dati(3) = strToInt(txtWT.Text)
            .dati(4) = strToInt(txtWL.Text)
            .dati(5) = strToInt(txtWO.Text)
        End With
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim name As String = Trim(txtName.Text)
        If Not checkName(name, findSubBeamName(name), 0) Then Exit Sub
        Dim n As Integer = listSubBeam.Count
        initSubBeamList(n)
        putEntry(n)
        initLv(n)
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Dim name As String = Trim(txtName.Text)
        If Not checkName(name, findSubBeamName(name), cur) Then Exit Sub
        putEntry(cur)
        initLv(cur)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If Not checkUnused(4, cur) Then Exit Sub
        ' The entry is marked, not removed. Indexes into listSubBeam held elsewhere, such as a
        ' slab set's dati(7) and dati(8), keep pointing at the same entries.
        listSubBeam(cur).used = -1
        initLv(0)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub lvList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvList.SelectedIndexChanged
        cur = 0
        If lvList.SelectedItems.Count > 0 Then
            cur = lvList.SelectedItems(0).Tag
            showEntry(cur)
        End If
        setStatus()
    End Sub

    Private Sub chkWall_CheckedChanged(sender As Object, e As EventArgs) Handles chkWall.CheckedChanged
        setStatus()
    End Sub

End Class
