''' <summary>
''' Edits the list of wall entries listWall. The fields show one entry; 追加 appends them, 変更
''' overwrites the selected entry cur and 削除 marks it deleted. dati(0) is the opening kind picked in
''' cboOpen and dati(1) to dati(8) are the opening sizes. dati(9) is the value of txtT, and dati(10)
''' to dati(14) hold the remaining pickers and boxes as indexes or integers. The opening kind
''' decides how many size boxes are enabled and how they are labelled, and sizes in disabled boxes
''' are saved as 0.
''' </summary>
Public Class frmWallList

    ''' <summary>
    ''' The entry selected in the list (0 : none). 変更 and 削除 act on it.
    ''' </summary>
    Dim cur As Integer = 0
    ''' <summary>
    ''' Opening sizes dati(1) to dati(8), with their labels.
    ''' </summary>
    Dim sizes() As TextBox
    Dim sizeLabels() As Label

    Private Sub frmWallList_Load(sender As Object, e As EventArgs) Handles Me.Load
        sizes = {txtO1, txtO2, txtO3, txtO4, txtO5, txtO6, txtO7, txtO8}
        sizeLabels = {lblO1, lblO2, lblO3, lblO4, lblO5, lblO6, lblO7, lblO8}
        ' The fields start with the defaults initWallList gives the next entry.
        Dim n As Integer = listWall.Count
        initWallList(n)
        showEntry(n)
        ' Drops the index-n entry that only filled the fields, so listWall keeps its n entries.
        ReDim Preserve listWall(n - 1)

        initLv(0)

        If colorMode > 0 Then setDarkDialog(Me)
    End Sub

    Private Sub initLv(ByVal sel As Integer)
        fillList(lvList, If(sumWallList() > 0, sortWallName(), Nothing), AddressOf findWallName,
                 Function(k) listWall(k).memo, sel)
        cur = sel
        setStatus()
    End Sub

    Private Sub setStatus()
        btnUpdate.Enabled = cur > 0
        btnDelete.Enabled = cur > 0

        ' Labels as printWallList prints them: 1開口 X1 Y1 W1 H1, 2開口 also X2 Y2 W2 H2,
        ' その他 L1 L2 H1 H2.
        Dim kind As Integer = cboOpen.SelectedIndex
        Dim names() As String = {"X1", "Y1", "W1", "H1", "X2", "Y2", "W2", "H2"}
        If kind = 3 Then names = {"L1", "L2", "H1", "H2", "", "", "", ""}
        ' Number of enabled size boxes per opening kind. Example: kind 1 enables boxes 0 to 3
        ' because i < 4, kind 2 enables all eight, and kind 0 enables none.
        Dim count() As Integer = {0, 4, 8, 4}
        For i As Integer = 0 To 7
            sizeLabels(i).Text = names(i)
            sizes(i).Enabled = i < count(kind)
        Next
        lblNote.Text = If(kind = 3, "H2 は上階梁下面からの距離", If(kind > 0, "X1 : 壁端から, X2 : 開口1から, Y : 床から", ""))
    End Sub

    Private Sub showEntry(ByVal k As Integer)
        With listWall(k)
            txtName.Text = .name
            txtMemo.Text = .memo
            txtT.Text = .dati(9)
            ' A stored kind above 3 is shown as the last choice, and putEntry would then save it
            ' as 3.
            cboOpen.SelectedIndex = Math.Min(.dati(0), 3)
            For i As Integer = 0 To 7
                sizes(i).Text = .dati(1 + i)
            Next
            cboLayer.SelectedIndex = .dati(10)
            cboWBar.SelectedIndex = .dati(11)
            txtPitch.Text = .dati(12)
            txtBendN.Text = .dati(13)
            cboBendBar.SelectedIndex = .dati(14)
        End With
    End Sub

    Private Sub putEntry(ByVal k As Integer)
        With listWall(k)
            .name = Trim(txtName.Text)
            .memo = txtMemo.Text
            ' Every wall entry gets picture index 1, whatever its opening kind.
            .imgIndex = 1
            .dati(9) = strToInt(txtT.Text)
            .dati(0) = cboOpen.SelectedIndex
            For i As Integer = 0 To 7
                ' Sizes in disabled boxes are saved as 0. Example: switching from two openings to
                ' one clears X2 to H2 on save.
                .dati(1 + i) = If(sizes(i).Enabled, strToInt(sizes(i).Text), 0)
            Next
            .dati(10) = cboLayer.SelectedIndex
            .dati(11) = cboWBar.SelectedIndex
            .dati(12) = strToInt(txtPitch.Text)
            .dati(13) = strToInt(txtBendN.Text)
            .dati(14) = cboBendBar.SelectedIndex
        End With
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim name As String = Trim(txtName.Text)
        If Not checkName(name, findWallName(name), 0) Then Exit Sub
        Dim n As Integer = listWall.Count
        initWallList(n)
        putEntry(n)
        initLv(n)
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Dim name As String = Trim(txtName.Text)
        If Not checkName(name, findWallName(name), cur) Then Exit Sub
        putEntry(cur)
        initLv(cur)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If Not checkUnused(1, cur) Then Exit Sub
        ' The entry is marked, not removed, so indexes into listWall that other code holds do not
        ' shift.
        listWall(cur).used = -1
        initLv(0)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub lvList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvList.SelectedIndexChanged
        cur = 0
        If lvList.SelectedItems.Count > 0 Then
            ' Tag holds the entry's index into listWall; with no item selected, cur stays 0 and
            ' the buttons that act on it are disabled.
            cur = lvList.SelectedItems(0).Tag
            showEntry(cur)
        End If
        setStatus()
    End Sub

    Private Sub cboOpen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboOpen.SelectedIndexChanged
        setStatus()
    End Sub

End Class
