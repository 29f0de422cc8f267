' 部材リスト画面 (大梁・壁・床荷重とスラブ・小梁・床組・追加荷重) で共通の処理
Module ListDialog

    ''' <summary>
    ''' A name must not be empty, must not belong to another live entry and must pass invalidName.
    ''' found is find*Name(name); self is the entry being changed, or 0 for a new one. Shows the
    ''' error and returns False when the name is refused.
    ''' </summary>
    Function checkName(ByVal name As String, ByVal found As Integer, ByVal self As Integer) As Boolean
        If name = "" Then
            showError("名称を入力してください")
            Return False
        End If
        If found > 0 And found <> self Then
            showError("同じ名称がすでに登録されています")
            Return False
        End If
        Return Not invalidName(name)
    End Function

    ''' <summary>
    ''' An entry that listRefCount finds referenced cannot be deleted: list is the place of its list
    ''' there (0 大梁 to 6 追加荷重), index the entry. Shows the error and returns False.
    ''' </summary>
    Function checkUnused(ByVal list As Integer, ByVal index As Integer) As Boolean
        If listRefCount()(list)(index) > 0 Then
            showError("使用中のため削除できません")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' One row per name of names (sort*Name, or Nothing when no live entry is left), the second
    ''' column from text2. Tag holds the list index; the row of index sel is selected.
    ''' </summary>
    Sub fillList(ByVal lv As ListView, ByVal names() As String, ByVal find As Func(Of String, Integer),
                 ByVal text2 As Func(Of Integer, String), ByVal sel As Integer)
        lv.Items.Clear()
        If names Is Nothing Then Exit Sub
        For Each s As String In names
            Dim k As Integer = find(s)
            Dim item As New ListViewItem({s, text2(k)})
            item.Tag = k
            lv.Items.Add(item)
            If k = sel Then
                item.Selected = True
                item.EnsureVisible()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills a picker with "なし" (index 0, selected) and names (sort*Name, or Nothing).
    ''' </summary>
    Sub fillNames(ByVal cbo As ComboBox, ByVal names() As String)
        cbo.Items.Clear()
        cbo.Items.Add("なし")
        If names IsNot Nothing Then cbo.Items.AddRange(names)
        cbo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Selects name in a picker filled by fillNames, or "なし" when it is not there.
    ''' </summary>
    Sub pickName(ByVal cbo As ComboBox, ByVal name As String)
        cbo.SelectedIndex = Math.Max(0, cbo.Items.IndexOf(If(name, "")))
    End Sub

    ''' <summary>
    ''' The list index of the picked name, 0 for "なし".
    ''' </summary>
    Function pickedIndex(ByVal cbo As ComboBox, ByVal find As Func(Of String, Integer)) As Integer
        If cbo.SelectedIndex <= 0 Then Return 0
        Return find(CStr(cbo.SelectedItem))
    End Function

    Sub setDarkDialog(ByVal f As Form)
        Dim bgColor = Color.FromArgb(56, 56, 56)
        Dim lbColor = Color.FromArgb(64, 64, 64)
        Dim txtColor = Color.White

        f.BackColor = bgColor
        f.ForeColor = txtColor
        Dim boxes As New ArrayList
        boxes.AddRange(allListView(f))
        boxes.AddRange(allTextBox(f))
        boxes.AddRange(allComboBox(f))
        For Each cntl As Control In boxes
            cntl.BackColor = lbColor
            cntl.ForeColor = txtColor
        Next
        For Each cntl As Control In f.Controls
            If TypeOf cntl Is Button Then MainModule.setDarkButton(CType(cntl, Button))
        Next
    End Sub

End Module
