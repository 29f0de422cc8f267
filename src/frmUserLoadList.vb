''' <summary>
''' Edits the list of user load entries listUserLoad. The fields show one entry; 追加 appends them, 変更
''' overwrites the selected entry cur and 削除 marks it deleted. The type picker, stored as type 1 to
''' 6, decides through paramName which of the five parameters are used, how they are labelled, which
''' unit each gets and which hint is shown. setStatus redoes this on every change of selection or
''' type, and putEntry saves each unused parameter as 0.
''' </summary>
Public Class frmUserLoadList

    ''' <summary>
    ''' The entry selected in the list (0 : none). 変更 and 削除 act on it.
    ''' </summary>
    Dim cur As Integer = 0
    Dim params() As TextBox
    Dim paramLabels() As Label
    Dim unitLabels() As Label
    ''' <summary>
    ''' Row = type (1 to 6): the parameter of param(j), as printUserloadList labels it.
    ''' </summary>
    Dim paramName(,) As String = {{"", "", "", "", ""},
                                  {"A", "B", "P1", "P2", ""},
                                  {"A", "W", "", "", ""},
                                  {"A", "B", "W", "", ""},
                                  {"A", "W", "", "", ""},
                                  {"A", "B", "W", "", ""},
                                  {"A", "B", "C", "D", "W"}}
    ''' <summary>
    ''' What A to D are in the figures of shapeUserLoad.
    ''' </summary>
    Dim hint() As String = {"",
                            "A : 始端から P1 まで, B : P1 から P2 まで",
                            "A : 負担幅",
                            "A : 始端の負担幅, B : 終端の負担幅",
                            "A : 負担幅 (両端は45°)",
                            "A : 頂点までの水平長さ, B : 高さ",
                            "A, B : 水平位置, C, D : 高さ"}

    Private Sub frmUserLoadList_Load(sender As Object, e As EventArgs) Handles Me.Load
        params = {txtP0, txtP1, txtP2, txtP3, txtP4}
        paramLabels = {lblP0, lblP1, lblP2, lblP3, lblP4}
        unitLabels = {lblU0, lblU1, lblU2, lblU3, lblU4}
        ' The fields start with the defaults initUserLoadList gives the next entry.
        Dim n As Integer = listUserLoad.Count
        initUserLoadList(n)
        showEntry(n)
        ' Drops the index-n entry that only filled the fields, so listUserLoad keeps its n
        ' entries.
        ReDim Preserve listUserLoad(n - 1)

        initLv(0)

        If colorMode > 0 Then setDarkDialog(Me)
    End Sub

    Private Sub initLv(ByVal sel As Integer)
        fillList(lvList, If(sumUserLoadList() > 0, sortUserLoadName(), Nothing), AddressOf findUserLoadName,
                 Function(k) listUserLoad(k).memo, sel)
        cur = sel
        setStatus()
    End Sub

    Private Sub setStatus()
        btnUpdate.Enabled = cur > 0
        btnDelete.Enabled = cur > 0

        ' Picker index 0 is type 1. With nothing selected, index -1 gives type 0, whose row has no
        ' parameter and whose hint is empty.
        Dim type As Integer = cboType.SelectedIndex + 1
        For j As Integer = 0 To 4
            Dim s As String = paramName(type, j)
            paramLabels(j).Text = s
            params(j).Enabled = s <> ""
            ' Example: type 1 gives A and B in m, P1 and P2 in kN, and turns the fifth box off.
            ' Type 6 gives A to D in m and W in kN/m2.
            unitLabels(j).Text = If(s = "", "", If(s = "W", "kN/m2", If(s.StartsWith("P"), "kN", "m")))
        Next
        lblHint.Text = hint(type)
    End Sub

    Private Sub showEntry(ByVal k As Integer)
        With listUserLoad(k)
            txtName.Text = .name
            txtMemo.Text = .memo
            ' initUserLoadList leaves type 0; the picker then shows type 1.
            cboType.SelectedIndex = Math.Max(.type, 1) - 1
            For j As Integer = 0 To 4
                ' Parameters are shown with two decimals; putEntry reads them back with strToDbl.
                params(j).Text = dblToStr(.param(j), 2)
            Next
        End With
    End Sub

    Private Sub putEntry(ByVal k As Integer)
        With listUserLoad(k)
            .name = Trim(txtName.Text)
            .memo = txtMemo.Text
            .type = cboType.SelectedIndex + 1
            ' imgIndex follows the type, so types 1 to 6 get picture indexes 1 to 6.
            .imgIndex = .type
            For j As Integer = 0 To 4
                ' A parameter that the type does not use is saved as 0, which drops whatever an
                ' earlier type left in its box.
                .param(j) = If(params(j).Enabled, strToDbl(params(j).Text), 0)
            Next
        End With
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim name As String = Trim(txtName.Text)
        If Not checkName(name, findUserLoadName(name), 0) Then Exit Sub
        Dim n As Integer = listUserLoad.Count
        initUserLoadList(n)
        putEntry(n)
        initLv(n)
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Dim name As String = Trim(txtName.Text)
        If Not checkName(name, findUserLoadName(name), cur) Then Exit Sub
        putEntry(cur)
        initLv(cur)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If Not checkUnused(6, cur) Then Exit Sub
        ' The entry is marked, not removed, so indexes into listUserLoad that other code holds do
        ' not shift.
        listUserLoad(cur).used = -1
        initLv(0)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub lvList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvList.SelectedIndexChanged
        cur = 0
        If lvList.SelectedItems.Count > 0 Then
            ' Tag holds the entry's index into listUserLoad; with no item selected, cur stays 0.
            cur = lvList.SelectedItems(0).Tag
            showEntry(cur)
        End If
        setStatus()
    End Sub

    Private Sub cboType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboType.SelectedIndexChanged
        setStatus()
    End Sub

End Class
