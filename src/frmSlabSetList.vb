''' <summary>
''' Edits the list of slab-set entries listSlabSet. The fields show one entry; 追加 appends them as a
''' new entry, 変更 overwrites the selected entry and 削除 marks it deleted. Each entry keeps its
''' settings in dati as integers: kind, secondary beam, two distances, three slab and two
''' secondary-beam picks stored as indexes into listSlab and listSubBeam, and the derived layout
''' code. setStatus runs again on every change of selection, kind or secondary beam and decides
''' which fields are enabled. putEntry then writes 0 for each disabled field, so a saved entry holds
''' only what its kind uses.
''' </summary>
Public Class frmSlabSetList

    ''' <summary>
    ''' The entry selected in the list (0 : none). 変更 and 削除 act on it.
    ''' </summary>
    Dim cur As Integer = 0
    ''' <summary>
    ''' Slabs dati(4) to dati(6), with their labels.
    ''' </summary>
    Dim slabs() As ComboBox
    Dim slabLabels() As Label
    ''' <summary>
    ''' Per layout code: where slabs 1 to 3 lie, as printSlabSetList names them ("" : not used;
    ''' codes 0 and 1 use slab 1 only).
    ''' </summary>
    Dim slabPos()() As String = {New String() {"", "", ""}, New String() {"", "", ""},
                                 New String() {"下", "上", ""}, New String() {"下左", "下右", "上"}, New String() {"下", "上左", "上右"},
                                 New String() {"左", "右", ""}, New String() {"左下", "左上", "右"}, New String() {"左", "右下", "右上"}}

    Private Sub frmSlabSetList_Load(sender As Object, e As EventArgs) Handles Me.Load
        slabs = {cboSlab1, cboSlab2, cboSlab3}
        slabLabels = {lblSlab1, lblSlab2, lblSlab3}
        For Each cbo As ComboBox In slabs
            ' Each slab picker gets the sorted slab names, or Nothing when sumSlabList is 0. The
            ' two secondary-beam pickers below are filled the same way from listSubBeam.
            fillNames(cbo, If(sumSlabList() > 0, sortSlabName(), Nothing))
        Next
        fillNames(cboSub1, If(sumSubBeamList() > 0, sortSubBeamName(), Nothing))
        fillNames(cboSub2, If(sumSubBeamList() > 0, sortSubBeamName(), Nothing))
        ' The fields start with the defaults initSlabSetList gives the next entry.
        Dim n As Integer = listSlabSet.Count
        initSlabSetList(n)
        showEntry(n)
        ' Cuts the array back to its n entries. Index n existed only to fill the fields, so the
        ' list gains no entry until 追加.
        ReDim Preserve listSlabSet(n - 1)

        initLv(0)

        If colorMode > 0 Then setDarkDialog(Me)
    End Sub

    Private Sub initLv(ByVal sel As Integer)
        fillList(lvList, If(sumSlabSetList() > 0, sortSlabSetName(), Nothing), AddressOf findSlabSetName,
                 Function(k) listSlabSet(k).memo, sel)
        ' cur is set after fillList, so it ends as sel whatever the list's selection events set
        ' while the list was refilled; setStatus then matches the buttons to it.
        cur = sel
        setStatus()
    End Sub

    ''' <summary>
    ''' Enables the fields the kind uses and labels them as printSlabSetList prints them.
    ''' </summary>
    Private Sub setStatus()
        btnUpdate.Enabled = cur > 0
        btnDelete.Enabled = cur > 0

        Dim kind As Integer = cboKind.SelectedIndex
        Dim isX As Boolean = kind = 1 Or kind = 2
        Dim isY As Boolean = kind = 3 Or kind = 4
        cboSub1.Enabled = kind > 0
        lblSub1.Text = If(isX, "X方向小梁", If(isY, "Y方向小梁", If(kind = 5, "先端小梁", "小梁")))
        txtPos1.Enabled = kind = 2 Or kind = 4
        lblPos1.Text = If(kind = 4, "左辺大梁からの距離", "下辺大梁からの距離")
        cboSecond.Enabled = isX Or isY
        ' A disabled picker counts as no secondary beam, so kinds 0 and 5 never pass its leftover
        ' index to the layout or to cboSub2 and txtPos2.
        Dim second As Integer = If(cboSecond.Enabled, cboSecond.SelectedIndex, 0)
        cboSub2.Enabled = second > 0
        txtPos2.Enabled = second > 0
        lblPos2.Text = If(isY, "下辺大梁からの距離", "左辺大梁からの距離")

        ' Example: kind 3 with secondary beam 1 gives layout 5 + 1 = 6, so the labels read スラブ 左下,
        ' 左上 and 右 and all three pickers are on. Kind 0 gives layout 1, whose positions are all
        ' empty, so only slab 1 is enabled.
        Dim pos() As String = slabPos(slabLayout(kind, second))
        For i As Integer = 0 To 2
            slabLabels(i).Text = "スラブ " & pos(i)
            slabs(i).Enabled = i = 0 Or pos(i) <> ""
        Next
    End Sub

    ''' <summary>
    ''' The layout code dati(9): 1 if kind 0; 2 + secondary beam if kind 1 or 2; 5 + secondary beam
    ''' if kind 3 or 4. 片持床 does not use it (0).
    ''' </summary>
    Private Function slabLayout(ByVal kind As Integer, ByVal second As Integer) As Integer
        ' Example: kind 1 with secondary beam 2 gives 4, and kind 4 with none gives 5. Kinds 1 and
        ' 2 share codes 2 to 4 and kinds 3 and 4 share 5 to 7, the rows of slabPos.
        Select Case kind
            Case 0 : Return 1
            Case 1, 2 : Return 2 + second
            Case 3, 4 : Return 5 + second
            Case Else : Return 0
        End Select
    End Function

    Private Sub showEntry(ByVal k As Integer)
        With listSlabSet(k)
            txtName.Text = .name
            txtMemo.Text = .memo
            ' Setting these indexes raises cboKind_SelectedIndexChanged whenever they change.
            ' setStatus then runs with the new kind before the secondary beam is set, and again
            ' after it.
            cboKind.SelectedIndex = .dati(0)
            cboSecond.SelectedIndex = .dati(1)
            txtPos1.Text = .dati(2)
            txtPos2.Text = .dati(3)
            For i As Integer = 0 To 2
                ' The stored index is turned back into a name here; putEntry turns the picked name
                ' into an index again through findSlabName.
                pickName(slabs(i), listSlab(.dati(4 + i)).name)
            Next
            pickName(cboSub1, listSubBeam(.dati(7)).name)
            pickName(cboSub2, listSubBeam(.dati(8)).name)
        End With
    End Sub

    Private Sub putEntry(ByVal k As Integer)
        With listSlabSet(k)
            .name = Trim(txtName.Text)
            .memo = txtMemo.Text
            Dim kind As Integer = cboKind.SelectedIndex
            .dati(0) = kind
            ' Fields that setStatus disabled are stored as 0, so values left in the boxes from an
            ' earlier kind are dropped.
            .dati(1) = If(cboSecond.Enabled, cboSecond.SelectedIndex, 0)
            .dati(2) = If(txtPos1.Enabled, strToInt(txtPos1.Text), 0)
            .dati(3) = If(txtPos2.Enabled, strToInt(txtPos2.Text), 0)
            For i As Integer = 0 To 2
                .dati(4 + i) = If(slabs(i).Enabled, pickedIndex(slabs(i), AddressOf findSlabName), 0)
            Next
            .dati(7) = If(cboSub1.Enabled, pickedIndex(cboSub1, AddressOf findSubBeamName), 0)
            .dati(8) = If(cboSub2.Enabled, pickedIndex(cboSub2, AddressOf findSubBeamName), 0)
            ' The layout code is derived from the kind and the stored dati(1) rather than read
            ' from the form, so it agrees with them. Example: kind 5 stores layout 0, type 1 and
            ' imgIndex 2; every other kind stores type 0 and imgIndex 1.
            .dati(9) = slabLayout(kind, .dati(1))
            .type = If(kind = 5, 1, 0)
            .imgIndex = .type + 1
        End With
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim name As String = Trim(txtName.Text)
        If Not checkName(name, findSlabSetName(name), 0) Then Exit Sub
        Dim n As Integer = listSlabSet.Count
        ' putEntry below writes to index n, so initSlabSetList has to make that entry first;
        ' initLv(n) then selects the new entry.
        initSlabSetList(n)
        putEntry(n)
        initLv(n)
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Dim name As String = Trim(txtName.Text)
        If Not checkName(name, findSlabSetName(name), cur) Then Exit Sub
        putEntry(cur)
        initLv(cur)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        ' The entry is only marked with used = -1 and stays in the array. The indexes that other
        ' code and the list's Tags hold therefore do not shift.
        If Not checkUnused(5, cur) Then Exit Sub
        listSlabSet(cur).used = -1
        initLv(0)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub lvList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvList.SelectedIndexChanged
        cur = 0
        If lvList.SelectedItems.Count > 0 Then
            ' Tag holds the entry's index into listSlabSet. With no item selected, cur stays 0 and
            ' the fields keep what they show.
            cur = lvList.SelectedItems(0).Tag
            showEntry(cur)
        End If
        setStatus()
    End Sub

    ''' <summary>
    ''' One handler serves both pickers, because the secondary beam also changes the slab layout and
    ''' which fields are enabled.
    ''' </summary>
    Private Sub cboKind_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboKind.SelectedIndexChanged, cboSecond.SelectedIndexChanged
        setStatus()
    End Sub

End Class
