''' <summary>
''' Fills one list view with a chosen table of stored results, one story per row, and can also start
''' a separate material viewer. On load the form clears its output, selects the first material item
''' and applies dark colors when colorMode is 1. Each radio button carries a Tag from 1 to 7, and
''' the shared CheckedChanged handler uses it to pick one show method. Every show method clears
''' lvResult, resets the caption in lblInfo, adds its own columns and then adds rows read from shape
''' and listResult. Stories are walked from the highest index down to 0, so the top story appears
''' first.
''' </summary>
Public Class frmShowResult

    Private Sub frmShowResult_Load(sender As Object, e As EventArgs) Handles Me.Load
        lvResult.Clear()
        lblInfo.Text = ""

        ' lstMatItem must hold at least one entry, or setting index 0 throws; this also keeps
        ' lnkShowMat from reading -1 on first use.
        lstMatItem.SelectedIndex = 0

        If colorMode = 1 Then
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

        ' Only the link color is changed on link labels; list views get the darker panel color so
        ' they stand out from the form background.
        For Each lnk As Control In allLinkLabel(Me)
            CType(lnk, LinkLabel).LinkColor = linkColor
        Next
        For Each ctl As Control In allListView(Me)
            CType(ctl, ListView).BackColor = lbColor
            CType(ctl, ListView).ForeColor = txtColor
        Next
        lstMatItem.BackColor = lbColor
        lstMatItem.ForeColor = txtColor

        setDarkButton(btnClose)
    End Sub

    Private Sub showSumWall1()
        ' Clear removes columns as well as items, so every show method must add its columns again
        ' before adding rows.
        Me.lvResult.Clear()
        Me.lblInfo.Text = "床面積 m2. 壁長 mm. Lw : 壁量 mm/m2. Lwo : 最小壁量 mm/m2. α β : 低減係数. 必要値 : Lwo･α･β･Z mm/m2"

        lvResult.Columns.Add("階", 80, HorizontalAlignment.Left)
        lvResult.Columns.Add("床面積", 60, HorizontalAlignment.Left)
        lvResult.Columns.Add("壁長", 50, HorizontalAlignment.Left)
        lvResult.Columns.Add("Lw", 50, HorizontalAlignment.Left)
        lvResult.Columns.Add("Lwo", 50, HorizontalAlignment.Left)
        lvResult.Columns.Add("α", 40, HorizontalAlignment.Left)
        lvResult.Columns.Add("β", 40, HorizontalAlignment.Left)
        lvResult.Columns.Add("必要値", 60, HorizontalAlignment.Left)
        lvResult.Columns.Add("判定", 40, HorizontalAlignment.Left)

        Dim sStr(8) As String

        ' There are two passes over the same stories: this one reads resf 10, 11, 29 and 32 and
        ' tags rows with image 0, and the next reads resf 13, 14, 30 and 33 with image 1, which
        ' matches showRatio, where image 0 goes with xratio.
        For n = shape.znum - 2 To 0 Step -1

            sStr(0) = " " + shape.zname(n)
            ' Floor area comes from the entry one index above the story (n + 1), while all other
            ' values come from entry n.
            sStr(1) = listResult(n + 1).resf(0).ToString("0.0")                             ' 床面積
            ' Int truncates downward (123.7 gives 123), while CInt on the required value rounds
            ' (123.7 gives 124).
            sStr(2) = Int(listResult(n).resf(10))                                           ' 壁長
            sStr(3) = Int(listResult(n).resf(11))                                           ' Lw
            sStr(4) = Int(listResult(n).resf(28))                                           ' Lwo
            sStr(5) = listResult(n).resf(29).ToString("0.00")                               ' α
            sStr(6) = listResult(n).resf(31).ToString("0.00")                               ' β
            sStr(7) = CInt(listResult(n).resf(32))                                          ' Lwo･α･β･Z
            ' Both tests are strict. With Lw 300, required 280 and Lwo 330, 300 > 280 and 300 >
            ' 280 give OK; with Lw exactly 280 the first test fails and the row is NG.
            If listResult(n).resf(11) > listResult(n).resf(32) And listResult(n).resf(11) > listResult(n).resf(28) - 50 Then
                sStr(8) = " OK"
            Else
                sStr(8) = " NG"
            End If
            lvResult.Items.Add(New ListViewItem(sStr, 0))
        Next

        For n = shape.znum - 2 To 0 Step -1

            sStr(0) = " " + shape.zname(n)
            sStr(1) = listResult(n + 1).resf(0).ToString("0.0")                             ' 床面積
            sStr(2) = Int(listResult(n).resf(13))                                           ' 壁長
            sStr(3) = Int(listResult(n).resf(14))                                           ' Lw
            sStr(4) = Int(listResult(n).resf(28))                                           ' Lwo
            sStr(5) = listResult(n).resf(30).ToString("0.00")                               ' α
            sStr(6) = listResult(n).resf(31).ToString("0.00")                               ' β
            sStr(7) = CInt(listResult(n).resf(33))                                           ' Lwo･α･β･Z
            If listResult(n).resf(14) > listResult(n).resf(33) And listResult(n).resf(14) > listResult(n).resf(28) - 50 Then
                sStr(8) = " OK"
            Else
                sStr(8) = " NG"
            End If
            lvResult.Items.Add(New ListViewItem(sStr, 1))
        Next

    End Sub

    Private Sub showSumWall2()
        Me.lvResult.Clear()
        Me.lblInfo.Text = "Σ Aw : 壁の総断面積 x 0.001 mm2. W : 建物重量の和 kN. β : 低減係数. 必要値 : Z･W･Ai･β kN"

        lvResult.Columns.Add("階", 80, HorizontalAlignment.Left)
        lvResult.Columns.Add("Σ Aw", 60, HorizontalAlignment.Left)
        lvResult.Columns.Add("2.5 Σ Aw", 60, HorizontalAlignment.Left)
        lvResult.Columns.Add("W", 60, HorizontalAlignment.Left)
        lvResult.Columns.Add("Ai", 40, HorizontalAlignment.Left)
        lvResult.Columns.Add("β", 40, HorizontalAlignment.Left)
        lvResult.Columns.Add("必要値", 60, HorizontalAlignment.Left)
        lvResult.Columns.Add("判定", 40, HorizontalAlignment.Left)

        Dim sStr(7) As String

        For n = shape.znum - 2 To 0 Step -1
            ' The loop counts down, so n = 0 is its last pass; when there is a basement, Exit For
            ' drops only that lowest row.
            If n = 0 And shape.basement > 0 Then Exit For
            sStr(0) = " " + shape.zname(n)                                              ' 階
            ' The stored area is scaled by 0.001 and truncated, matching the caption's units.
            sStr(1) = Int(0.001 * listResult(n).resf(12))                               ' Σ Aw
            sStr(2) = Int(listResult(n).resf(35))                                       ' 2.5 Σ Aw
            ' Index 17 is the same value showEload lists under Σ W, so W here is the summed
            ' weight, not the single-story weight.
            sStr(3) = listResult(n).resf(17).ToString("0.0")                            ' W
            sStr(4) = listResult(n).resf(19).ToString("0.00")                           ' Ai
            sStr(5) = listResult(n).resf(31).ToString("0.00")                           ' β
            sStr(6) = listResult(n).resf(34).ToString("0.0")                            ' Z･W･Ai･β
            ' OK needs 2.5 Σ Aw strictly above Z·W·Ai·β; equal values give NG. The required value
            ' at index 34 is the same in both passes.
            If listResult(n).resf(35) > listResult(n).resf(34) Then
                sStr(7) = " OK"
            Else
                sStr(7) = " NG"
            End If
            lvResult.Items.Add(New ListViewItem(sStr, 0))
        Next

        For n = shape.znum - 2 To 0 Step -1
            If n = 0 And shape.basement > 0 Then Exit For
            sStr(0) = " " + shape.zname(n)
            sStr(1) = Int(0.001 * listResult(n).resf(15))                               ' Σ Aw
            sStr(2) = Int(listResult(n).resf(36))                                       ' 2.5 Σ Aw
            sStr(3) = listResult(n).resf(17).ToString("0.0")                            ' W
            sStr(4) = listResult(n).resf(19).ToString("0.00")                           ' Ai
            sStr(5) = listResult(n).resf(31).ToString("0.00")                           ' β
            sStr(6) = listResult(n).resf(34).ToString("0.0")                            ' Z･W･Ai･β
            If listResult(n).resf(36) > listResult(n).resf(34) Then
                sStr(7) = " OK"
            Else
                sStr(7) = " NG"
            End If
            lvResult.Items.Add(New ListViewItem(sStr, 1))
        Next

    End Sub

    Private Sub showWeight()
        Me.lvResult.Clear()
        Me.lblInfo.Text = "荷重の値 kN"

        ' The nine names line up with resf 1 to 9 of each entry; the last one is the total.
        Dim sItemName() = {"床の固定荷重", "床の積載荷重", "積雪荷重", "小梁の重量", "大梁の重量", "上階の壁の重量", "下階の壁の重量", "追加荷重", "合計値"}

        lvResult.Columns.Add("階", 120, HorizontalAlignment.Left)
        lvResult.Columns.Add("荷重の種類", 120, HorizontalAlignment.Left)
        lvResult.Columns.Add("荷重の値", 80, HorizontalAlignment.Left)
        Dim sStr(2) As String

        ' This loop starts one index higher than the others: entry n serves story n - 1 and entry
        ' 0 is the foundation. With znum 3 the headers read zname(1), zname(0) and then the
        ' foundation.
        For n = shape.znum - 1 To 0 Step -1
            If n = 0 Then
                sStr(0) = "基礎用"
            Else
                sStr(0) = " " + shape.zname(n - 1) + " 階用"
            End If
            sStr(1) = ""
            sStr(2) = ""
            ' A header row with image 2 and empty value columns starts each level; the item rows
            ' below use image -1, so they show no icon.
            lvResult.Items.Add(New ListViewItem(sStr, 2))
            ' The level name is blanked once per header, so item rows under it show only the load
            ' name and value.
            sStr(0) = ""
            For m = 0 To 8
                ' Loads of 0.1 or less are left out, so a level may show only its header row.
                If listResult(n).resf(m + 1) > 0.1 Then
                    sStr(1) = sItemName(m)                                      ' 荷重の種類
                    sStr(2) = listResult(n).resf(1 + m).ToString("0.0")         ' 荷重の値
                    lvResult.Items.Add(New ListViewItem(sStr, -1))
                End If
            Next
        Next

    End Sub

    Private Sub showEload()
        Me.lvResult.Clear()

        Dim str As String = "W : 建物重量 kN. C : 層せん断力係数 ( C0 = 0.2 ). Q : 設計地震力 kN. Z = "
        ' The caption shows dati(3) scaled by 0.01 as Z, so a stored 100 reads 1.0, followed by
        ' the period to two decimals.
        str += (0.01 * shape.dati(3)).ToString("0.0") + ". T = " + shape.period.ToString("0.00") + " sec"
        Me.lblInfo.Text = str

        lvResult.Columns.Add("階", 80, HorizontalAlignment.Left)
        lvResult.Columns.Add("W", 70, HorizontalAlignment.Left)
        lvResult.Columns.Add("Σ W", 70, HorizontalAlignment.Left)
        lvResult.Columns.Add("αi", 40, HorizontalAlignment.Left)
        lvResult.Columns.Add("Ai", 40, HorizontalAlignment.Left)
        lvResult.Columns.Add("C", 40, HorizontalAlignment.Left)
        lvResult.Columns.Add("Q", 70, HorizontalAlignment.Left)

        Dim sStr(6) As String

        For n = shape.znum - 2 To 0 Step -1
            sStr(0) = " " + shape.zname(n)
            sStr(1) = listResult(n).resf(16).ToString("0.0")            ' W
            sStr(2) = listResult(n).resf(17).ToString("0.0")            ' Σ W
            ' Unlike showSumWall2 and showRe, a basement keeps its row here; only αi and Ai are
            ' replaced by a dash for the lowest story.
            If shape.basement = 0 Or n > 0 Then
                sStr(3) = listResult(n).resf(18).ToString("0.00")           ' αi
                sStr(4) = listResult(n).resf(19).ToString("0.00")           ' Ai
            Else
                sStr(3) = " -"           ' αi
                sStr(4) = " -"          ' Ai
            End If

            sStr(5) = listResult(n).resf(20).ToString("0.00")           ' C
            sStr(6) = listResult(n).resf(21).ToString("0.0")            ' Q
            lvResult.Items.Add(New ListViewItem(sStr, 2))
        Next

    End Sub

    Private Sub showTau()
        Me.lvResult.Clear()
        Me.lblInfo.Text = "Q : 設計地震力 kN.  壁断面積 x 0.001 mm2.  平均せん断応力度 ( ねじれ補正前 ) N/mm2"

        lvResult.Columns.Add("階", 80, HorizontalAlignment.Left)
        lvResult.Columns.Add("Q", 80, HorizontalAlignment.Left)
        lvResult.Columns.Add("壁断面積", 80, HorizontalAlignment.Left)
        lvResult.Columns.Add("平均せん断応力度", 120, HorizontalAlignment.Left)

        Dim sStr(3) As String

        For n = shape.znum - 2 To 0 Step -1
            sStr(0) = " " + shape.zname(n)
            sStr(1) = listResult(n).resf(21).ToString("0.0")            ' Q
            ' CInt rounds the scaled area, whereas showSumWall2 truncates the same value with Int,
            ' so the two tables can differ by one.
            sStr(2) = CInt(0.001 * listResult(n).resf(12))              ' 壁断面積
            sStr(3) = listResult(n).resf(22).ToString("0.00")           ' 平均せん断応力度
            lvResult.Items.Add(New ListViewItem(sStr, 0))
        Next

        For n = shape.znum - 2 To 0 Step -1
            sStr(0) = " " + shape.zname(n)
            sStr(1) = listResult(n).resf(21).ToString("0.0")            ' Q
            sStr(2) = CInt(0.001 * listResult(n).resf(15))              ' 壁断面積
            ' The second pass uses index 15 for area and 23 for stress, paired with image 1,
            ' repeating the Q values from the first pass.
            sStr(3) = listResult(n).resf(23).ToString("0.00")           ' 平均せん断応力度
            lvResult.Items.Add(New ListViewItem(sStr, 1))
        Next
    End Sub

    Private Sub showRatio()
        Me.lvResult.Clear()
        Me.lblInfo.Text = "各通りのねじれ補正係数と補正後の平均せん断応力度 N/mm2"

        lvResult.Columns.Add("通り", 80, HorizontalAlignment.Left)
        lvResult.Columns.Add("階", 80, HorizontalAlignment.Left)
        lvResult.Columns.Add("ねじれ補正係数", 120, HorizontalAlignment.Left)
        lvResult.Columns.Add("平均せん断応力度", 120, HorizontalAlignment.Left)

        Dim sStr(3) As String

        ' Rows are grouped by grid line: the first row of each group carries the line name and
        ' image, and lower stories leave both blank.
        For Y = 0 To shape.ynum - 1
            ' The name is set again at the start of each line because the inner loop blanks
            ' sStr(0) after the top story.
            sStr(0) = " " + shape.yname(Y)
            For Z = shape.znum - 2 To 0 Step -1
                Dim img = 0
                ' Only the top story (znum - 2) keeps the name and icon; every later story in the
                ' group gets an empty name and image -1.
                If Z < shape.znum - 2 Then
                    sStr(0) = ""
                    img = -1
                End If
                sStr(1) = shape.zname(Z)
                ' Column 0 of xratio holds the correction factor and column 1 the corrected
                ' stress, matching the two value columns.
                sStr(2) = listResult(Z).xratio(Y, 0).ToString("0.00")
                sStr(3) = listResult(Z).xratio(Y, 1).ToString("0.00")
                lvResult.Items.Add(New ListViewItem(sStr, img))
            Next
        Next

        For X = 0 To shape.xnum - 1
            sStr(0) = " " + shape.xname(X)
            For Z = shape.znum - 2 To 0 Step -1
                Dim img = 1
                If Z < shape.znum - 2 Then
                    sStr(0) = ""
                    img = -1
                End If
                sStr(1) = shape.zname(Z)
                ' Lines along the other axis read yratio, indexed by the X line, and their group
                ' rows use image 1.
                sStr(2) = listResult(Z).yratio(X, 0).ToString("0.00")
                sStr(3) = listResult(Z).yratio(X, 1).ToString("0.00")
                lvResult.Items.Add(New ListViewItem(sStr, img))
            Next
        Next
    End Sub

    Private Sub showRe()
        Me.lvResult.Clear()

        Me.lblInfo.Text = "gx gy : 重心位置 m. lx ly : 剛心位置 m. ex ey : 偏心距離 m. Rex Rey : 偏心率"

        lvResult.Columns.Add("階", 80, HorizontalAlignment.Left)
        lvResult.Columns.Add("gx", 40, HorizontalAlignment.Left)
        lvResult.Columns.Add("gy", 40, HorizontalAlignment.Left)
        lvResult.Columns.Add("lx", 40, HorizontalAlignment.Left)
        lvResult.Columns.Add("ly", 40, HorizontalAlignment.Left)
        lvResult.Columns.Add("ex", 40, HorizontalAlignment.Left)
        lvResult.Columns.Add("ey", 40, HorizontalAlignment.Left)
        lvResult.Columns.Add("Rex", 50, HorizontalAlignment.Left)
        lvResult.Columns.Add("Rey", 50, HorizontalAlignment.Left)

        Dim sStr(8) As String

        For n = shape.znum - 2 To 0 Step -1
            If shape.basement > 0 And n = 0 Then Exit For
            sStr(0) = " " + shape.zname(n)
            ' resf 24 to 27 fill gx, gy, lx and ly in order; for example, i = 1 puts resf(25) in
            ' the gy column.
            For i = 0 To 3
                sStr(1 + i) = listResult(n).resf(24 + i).ToString("0.00")
            Next

            ' Each pass fills an eccentricity and its ratio: i = 0 puts resf(37) in ex and
            ' resf(42) in Rex, and i = 1 puts resf(38) in ey and resf(43) in Rey.
            For i = 0 To 1
                sStr(5 + i) = listResult(n).resf(37 + i).ToString("0.00")
                sStr(7 + i) = listResult(n).resf(42 + i).ToString("0.00")
            Next

            lvResult.Items.Add(New ListViewItem(sStr, 2))
        Next

    End Sub

    ''' <summary>
    ''' Choosing the empty option only clears the table and caption; it is not in the Tag dispatch
    ''' below.
    ''' </summary>
    Private Sub radItem0_CheckedChanged(sender As Object, e As EventArgs) Handles radNothing.CheckedChanged
        Me.lvResult.Clear()
        Me.lblInfo.Text = ""
    End Sub
    Private Sub radItem1_CheckedChanged(sender As Object, e As EventArgs) Handles radSumWall1.CheckedChanged, radSumWall2.CheckedChanged, radWeight.CheckedChanged, radEload.CheckedChanged, radTau.CheckedChanged, radRatio.CheckedChanged, radRe.CheckedChanged
        ' Tag is read late-bound and compared with 1 to 7; any other value falls through and
        ' leaves the current table as it is. CheckedChanged also fires for the button being
        ' unchecked, but each show method starts with Clear, so every run rebuilds the table from
        ' scratch.
        Select Case sender.tag
            Case 1
                showSumWall1()
            Case 2
                showSumWall2()
            Case 3
                showWeight()
            Case 4
                showEload()
            Case 5
                showTau()
            Case 6
                showRatio()
            Case 7
                showRe()
        End Select
    End Sub


    Private Sub lnkShowMat_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkShowMat.LinkClicked
        Dim matItem As Integer = lstMatItem.SelectedIndex

        ' For the third item (index 2), a listCantiBeam count of one is treated the same as an
        ' empty list: a message is shown and nothing is run.
        If matItem = 2 And listCantiBeam.Count <= 1 Then
            showInformation("該当する部材がありません")
            Exit Sub
        End If

        ' The list index is zero-based, so one is added before it is passed to runMatExe.
        runMatExe(matItem + 1)
    End Sub

End Class
