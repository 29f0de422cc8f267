''' <summary>
''' Edits two linked lists in one dialog: floor loads (listLoad) and slabs (listSlab), where each
''' slab names a floor load by its list index in loadIndex. Each list has its own selection (cur and
''' curSlab), its own fields and its own add, update and delete buttons, checked through checkName
''' and checkUnused. Every change to the load list goes through initLv. initLv also refills the slab
''' load picker and the slab list, so slab rows show current load names. Deletions only set used =
''' -1.
''' </summary>
Public Class frmLoadList

    ''' <summary>
    ''' The floor load and the slab selected in their lists (0 : none). 変更 and 削除 act on them.
    ''' </summary>
    Dim cur As Integer = 0
    ''' <summary>
    ''' Kept across initLv, so refilling the load list leaves the slab selection in place.
    ''' </summary>
    Dim curSlab As Integer = 0
    ''' <summary>
    ''' Dead-load items loadName(i) and dati(i), i = 0 to 4.
    ''' </summary>
    Dim itemNames() As TextBox
    ''' <summary>
    ''' Value boxes paired with itemNames by position.
    ''' </summary>
    Dim itemValues() As TextBox

    Private Sub frmLoadList_Load(sender As Object, e As EventArgs) Handles Me.Load
        itemNames = {txtLoadName0, txtLoadName1, txtLoadName2, txtLoadName3, txtLoadName4}
        itemValues = {txtLoad0, txtLoad1, txtLoad2, txtLoad3, txtLoad4}
        ' The fields start with the defaults initLoadList gives the next entry.
        Dim n As Integer = listLoad.Count
        ' Entry n gets defaults only so showEntry can display them; the array is cut back, so
        ' nothing is added until btnAdd.
        initLoadList(n)
        showEntry(n)
        ReDim Preserve listLoad(n - 1)

        initLv(0)

        If colorMode > 0 Then setDarkDialog(Me)
    End Sub

    ''' <summary>
    ''' The live load names, sorted, or Nothing.
    ''' </summary>
    Private Function sortLoadName() As String()
        Dim buf As New List(Of String)
        ' Entry 0 is skipped, and so is every deleted entry (used = -1).
        For i As Integer = 1 To listLoad.Count - 1
            If listLoad(i).used >= 0 Then buf.Add(listLoad(i).name)
        Next
        If buf.Count = 0 Then Return Nothing
        buf.Sort()
        Return buf.ToArray()
    End Function

    ''' <summary>
    ''' Refills both lists and the slabs' load picker, since slab rows show load names.
    ''' </summary>
    Private Sub initLv(ByVal sel As Integer)
        ' The second column shows total(0), the dead-load sum that putEntry computes.
        fillList(lvLoad, sortLoadName(), AddressOf findLoadName, Function(k) CStr(listLoad(k).total(0)), sel)
        cur = sel
        ' The picker is refilled each time, so a new or renamed load can be picked at once.
        fillNames(cboSlabLoad, sortLoadName())
        initSlabLv(curSlab)
    End Sub

    Private Sub initSlabLv(ByVal sel As Integer)
        fillList(lvSlab, If(sumSlabList() > 0, sortSlabName(), Nothing), AddressOf findSlabName,
                 Function(k) listLoad(listSlab(k).loadIndex).name, sel)
        curSlab = sel
        ' A reselected slab is loaded into the slab fields again, so its picker shows its load
        ' after being refilled.
        If sel > 0 Then showSlab(sel)
        setStatus()
    End Sub

    Private Sub setStatus()
        btnUpdate.Enabled = cur > 0
        btnDelete.Enabled = cur > 0
        btnSlabUpdate.Enabled = curSlab > 0
        btnSlabDelete.Enabled = curSlab > 0
    End Sub

    Private Sub showEntry(ByVal k As Integer)
        With listLoad(k)
            txtName.Text = .name
            For i As Integer = 0 To 4
                itemNames(i).Text = .loadName(i)
                ' A zero item shows as an empty box.
                itemValues(i).Text = If(.dati(i) <> 0, CStr(.dati(i)), "")
            Next
            txtLive0.Text = .dati(5)
            txtLive1.Text = .dati(6)
            txtLive2.Text = .dati(9)
            chkSnow.Checked = .dati(7) > 0
            txtSlabT.Text = .dati(8)
        End With
    End Sub

    Private Sub putEntry(ByVal k As Integer)
        With listLoad(k)
            .name = Trim(txtName.Text)
            ' Printing stops at the first 0, so the items with a value are packed to the front.
            Dim m As Integer = 0
            .total(0) = 0
            For i As Integer = 0 To 4
                Dim v As Integer = strToInt(itemValues(i).Text)
                If v <> 0 Then
                    .loadName(m) = Trim(itemNames(i).Text)
                    .dati(m) = v
                    ' Rows whose value reads as 0 are dropped: values 1200, 0, 300 become items 0
                    ' and 1, with total(0) = 1500.
                    .total(0) += v
                    m += 1
                End If
            Next
            For i As Integer = m To 4
                .loadName(i) = ""
                .dati(i) = 0
            Next
            .dati(5) = strToInt(txtLive0.Text)
            .dati(6) = strToInt(txtLive1.Text)
            .dati(9) = strToInt(txtLive2.Text)
            .dati(7) = If(chkSnow.Checked, 1, 0)
            .dati(8) = strToInt(txtSlabT.Text)
            ' The totals add dati(5) and dati(6) to the dead load: with total(0) 1500 and dati(5)
            ' 1800, total(1) is 3300; dati(9) is not added.
            .total(1) = .total(0) + .dati(5)
            .total(2) = .total(0) + .dati(6)
        End With
    End Sub

    Private Sub showSlab(ByVal k As Integer)
        txtSlabName.Text = listSlab(k).name
        pickName(cboSlabLoad, listLoad(listSlab(k).loadIndex).name)
    End Sub

    Private Sub putSlab(ByVal k As Integer)
        listSlab(k).name = Trim(txtSlabName.Text)
        ' なし stores index 0.
        listSlab(k).loadIndex = pickedIndex(cboSlabLoad, AddressOf findLoadName)
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim name As String = Trim(txtName.Text)
        If Not checkName(name, findLoadName(name), 0) Then Exit Sub
        Dim n As Integer = listLoad.Count
        initLoadList(n)
        putEntry(n)
        initLv(n)
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Dim name As String = Trim(txtName.Text)
        If Not checkName(name, findLoadName(name), cur) Then Exit Sub
        putEntry(cur)
        initLv(cur)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If Not checkUnused(2, cur) Then Exit Sub
        ' Slabs keep their loadIndex; initLv refills the picker without the deleted load.
        listLoad(cur).used = -1
        initLv(0)
    End Sub

    Private Sub btnSlabAdd_Click(sender As Object, e As EventArgs) Handles btnSlabAdd.Click
        Dim name As String = Trim(txtSlabName.Text)
        If Not checkName(name, findSlabName(name), 0) Then Exit Sub
        ' listSlab has no init routine.
        Dim n As Integer = listSlab.Count
        ReDim Preserve listSlab(n)
        ' used 0 marks the new slab live.
        listSlab(n).used = 0
        putSlab(n)
        initSlabLv(n)
    End Sub

    Private Sub btnSlabUpdate_Click(sender As Object, e As EventArgs) Handles btnSlabUpdate.Click
        Dim name As String = Trim(txtSlabName.Text)
        If Not checkName(name, findSlabName(name), curSlab) Then Exit Sub
        putSlab(curSlab)
        initSlabLv(curSlab)
    End Sub

    Private Sub btnSlabDelete_Click(sender As Object, e As EventArgs) Handles btnSlabDelete.Click
        If Not checkUnused(3, curSlab) Then Exit Sub
        listSlab(curSlab).used = -1
        initSlabLv(0)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub lvLoad_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvLoad.SelectedIndexChanged
        cur = 0
        If lvLoad.SelectedItems.Count > 0 Then
            cur = lvLoad.SelectedItems(0).Tag
            showEntry(cur)
        End If
        setStatus()
    End Sub

    Private Sub lvSlab_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvSlab.SelectedIndexChanged
        curSlab = 0
        If lvSlab.SelectedItems.Count > 0 Then
            curSlab = lvSlab.SelectedItems(0).Tag
            showSlab(curSlab)
        End If
        setStatus()
    End Sub

End Class
