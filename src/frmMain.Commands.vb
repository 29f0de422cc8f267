' Handles the main form's menu and button commands: clearing placement data on one floor or all
' floors, pruning unused member lists, showing results, zooming, saving and opening files,
' printing, exiting and opening help documents. The deletion handlers share one pattern. They walk
' every grid point of the current `plan`, decrement the `used` count of each list entry a slot
' refers to, zero the slot, then redraw and mark the data as changed. Saving, printing and list
' cleanup first call `putPlanData` while `isPlanView` is set, so edits shown on screen are stored
' before the data is read. `saveIfChanged` is the single gate that opening a file and closing the
' form pass through before discarding unsaved work.
Imports System.IO
Imports System.Drawing.Printing
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '==== 保存されているファイルを実行
    Private Sub mnuRecent0_Click(sender As Object, e As EventArgs) _
                Handles mnuRecent0.Click, mnuRecent1.Click, mnuRecent2.Click, mnuRecent3.Click, mnuRecent4.Click
        ' One handler serves all five recent-file items; the path is read back out of the clicked
        ' item's text rather than kept anywhere else.
        Dim filePath As String
        Dim strMenuString As String                 '選択されたオブジェクトのテキスト
        Dim intStart As Integer, intEnd As Integer  '表示ファイル名の括弧位置
        '--- ファイル名を取得
        strMenuString = CType(sender, ToolStripMenuItem).Text
        intStart = strMenuString.IndexOf("(")
        intEnd = strMenuString.LastIndexOf(")")           '探す文字列が見つからない場合 -1 を返す
        ' Text without an opening or a closing parenthesis is ignored, so an item that holds no
        ' path does nothing.
        If (intStart = -1) Or (intEnd = -1) Then Exit Sub
        ' The path is the text between the first "(" and the last ")". For "1 (C:\x.ew)",
        ' intStart is 2 and intEnd is 10, so Substring(3, 7) gives "C:\x.ew".
        filePath = strMenuString.Substring(intStart + 1, intEnd - intStart - 1)
        ' A path that no longer exists is skipped silently, with no error shown.
        If File.Exists(filePath) Then showData(filePath)

    End Sub

    '==== フォームがアクティベートされたとき最初の1回だけを実行
    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' `Shown` is raised only on the first display of the form, so the opening screen appears
        ' at most once, and only while `opening` is 0.
        If (opening = 0) Then showOpening()

    End Sub

#Region "DELETE"

    '== Delete All
    Private Sub mnuDelAll_Click(sender As Object, e As EventArgs) Handles mnuDelAll.Click

        '--- Check CurrentData
        If isEmpty() Then Exit Sub
        ' Here only an answer of 0 cancels, while the per-kind deletions below go on only when the
        ' answer is 1.
        If showConfirm("すべての部材配置データを削除します. よろしいですか?", 0) = 0 Then Exit Sub

        '--- Init
        Dim k As Integer
        ' Four floor lists, indices 0 to 3, are reinitialised.
        For k = 0 To 3
            initFloorList(k)
        Next
        ' The plan being edited is reloaded first, so switching back to floor 0 stores no old data.
        plan = getPlanData(CInt(curFloor))
        tabContents.SelectedIndex = 0                   '初期化のためにタブ切り替えのコードがある
        cboTarget.SelectedIndex = 0
        ' After the tab and target resets, the plan for floor 0 is loaded so that the canvas and
        ' later edits work on the cleared first floor.
        plan = getPlanData(0)
        picCanvas.Refresh()
        ' Marks the data as changed, so closing or opening another file prompts to save.
        setChanged(1)

    End Sub


    '== Delete 大梁
    Private Sub mnuDelBeam_Click(sender As Object, e As EventArgs) Handles mnuDelBeam.Click

        '--- Delete 大梁
        If showConfirm("この階の大梁の配置データをすべて削除します. よろしいですか?", 0) <> 1 Then Exit Sub
        ' Slot values are indices into the member lists, and 0 means the slot is empty; a count is
        ' only decremented while above 0, so it never goes negative.
        Dim i, j, v As Integer
        For i = 0 To shape.xnum - 1
            For j = 0 To shape.ynum - 1
                '--- リストUse数を更新
                If (plan(i, j, 0) > 0) Then If (listBeam(plan(i, j, 0)).used > 0) Then listBeam(plan(i, j, 0)).used -= 1
                If (plan(i, j, 2) > 0) Then If (listBeam(plan(i, j, 2)).used > 0) Then listBeam(plan(i, j, 2)).used -= 1
                ' Slots 11 to 14 index `listBeam` without checking the slot for 0 first; only the
                ' count guard applies.
                For v = 11 To 14
                    If (listBeam(plan(i, j, v)).used > 0) Then listBeam(plan(i, j, v)).used -= 1
                Next v
                '--- 情報クリア
                For v = 0 To 22
                    plan(i, j, v) = 0
                Next v
            Next j
        Next i

        ' The canvas is redrawn after every grid point is updated, so the empty floor appears at
        ' once.
        picCanvas.Refresh()
        setChanged(1)

    End Sub


    '== Delete 壁
    Private Sub mnuDelWall_Click(sender As Object, e As EventArgs) Handles mnuDelWall.Click

        '--- Delete 壁
        If (showConfirm("この階の壁の配置データをすべて削除します. よろしいですか?", 0) <> 1) Then Exit Sub

        ' Outer walls sit in slot 4 and partition walls in slot 5; both point into `listWall`.
        Dim i, j As Integer
        For i = 0 To shape.xnum - 1
            For j = 0 To shape.ynum - 1
                '--- 外壁
                If (plan(i, j, 4) > 0) Then
                    If (listWall(plan(i, j, 4)).used > 0) Then listWall(plan(i, j, 4)).used -= 1
                    plan(i, j, 4) = 0
                End If
                '--- 間仕切り壁
                If (plan(i, j, 5) > 0) Then
                    If (listWall(plan(i, j, 5)).used > 0) Then listWall(plan(i, j, 5)).used -= 1
                    plan(i, j, 5) = 0
                End If
            Next j
        Next i

        picCanvas.Refresh()
        setChanged(1)

    End Sub


    '== Delete スラブ + 床組
    Private Sub mnuDelSlab_Click(sender As Object, e As EventArgs) Handles mnuDelSlab.Click

        '--- Delete 床組 + 小梁
        If showConfirm("この階の床組の配置データをすべて削除します. よろしいですか?", 0) <> 1 Then Exit Sub
        ' Slot 6 holds the floor set, and slots 15 to 18 hold sub-beams, all referring to
        ' `listSlabSet`.
        Dim i, j, v As Integer
        ' Every grid point is visited: the cantilever slabs of the last X and Y axes (slots 18 and
        ' 16) sit there, where slot 6 is always empty.
        For i = 0 To shape.xnum - 1
            For j = 0 To shape.ynum - 1
                '--- 床組
                If (plan(i, j, 6) > 0) Then
                    If (listSlabSet(plan(i, j, 6)).used > 0) Then listSlabSet(plan(i, j, 6)).used -= 1
                    plan(i, j, 6) = 0
                End If
                '--- 小梁
                For v = 15 To 18
                    If (listSlabSet(plan(i, j, v)).used > 0) Then listSlabSet(plan(i, j, v)).used -= 1
                    plan(i, j, v) = 0
                Next v

            Next j
        Next i

        picCanvas.Refresh()
        setChanged(1)

    End Sub


    '== Delete 追加荷重
    Private Sub mnuDelUserLoad_Click(sender As Object, e As EventArgs) Handles mnuDelUserLoad.Click

        '--- Delete 追加荷重
        If showConfirm("この階の追加荷重の配置データをすべて削除します. よろしいですか?", 0) <> 1 Then Exit Sub
        ' Additional loads occupy slots 9 and 10; both refer to `listUserLoad`.
        Dim i, j As Integer
        For i = 0 To shape.xnum - 1
            For j = 0 To shape.ynum - 1
                If (plan(i, j, 9) > 0) Then
                    If (listUserLoad(plan(i, j, 9)).used > 0) Then listUserLoad(plan(i, j, 9)).used -= 1
                    plan(i, j, 9) = 0
                End If
                If (plan(i, j, 10) > 0) Then
                    If (listUserLoad(plan(i, j, 10)).used > 0) Then listUserLoad(plan(i, j, 10)).used -= 1
                    plan(i, j, 10) = 0
                End If
            Next j
        Next i

        picCanvas.Refresh()
        setChanged(1)

    End Sub


    '== Delete List Cleanup
    Private Sub mnuListClean_Click(sender As Object, e As EventArgs) Handles mnuListClean.Click

        If showConfirm("使われていない部材リストを削除します. よろしいですか?", 0) <> 1 Then Exit Sub
        ' The plan on screen is stored first, so `listCleanup` counts usage from current data.
        If isPlanView Then putPlanData()

        '--- 削除部材数を取得
        Dim del() As Integer = listCleanup()
        ' `listCleanup` returns one deletion count per list kind; `sum` starts at 0 by default, so
        ' a total of 0 means nothing was removed.
        Dim i, sum As Integer
        For i = 0 To del.Count - 1
            sum += del(i)                       '削除した部材数の合計
        Next
        ' Old messages are cleared, so the info list shows only this cleanup's results.
        lvInfo.Items.Clear()
        If sum = 0 Then
            showInfo("未使用の部材リストはありません", 1, -1, -1, -1)
            Exit Sub
        End If

        '--- Message 表示
        Dim matName() As String = {"大梁", "壁", "床荷重", "スラブ", "小梁", "床組", "追加荷重"}
        Dim j As Integer
        For j = 0 To del.Count - 1
            If (del(j) > 0) Then
                ' Only kinds 0, 1, 5 and 6 have their list views rebuilt; the others only get a
                ' message.
                Select Case j
                    Case 0 : initBeamLv()
                    Case 1 : initWallLv()
                    Case 5 : initSlabSetLv()
                    Case 6 : initUserLoadLv()
                End Select
                showInfo("計 " & del(j) & " 個の" & matName(j) & "リストを削除しました", 1, -1, -1, -1)
            End If
        Next j
        setChanged(1)

    End Sub

#End Region

#Region "RESULT"

    '== Show Calc Result
    Private Sub btnResult_Click(sender As Object, e As EventArgs) Handles btnResult.Click

        ' Results show only after a calculation has run (`calcDone > 0`) and nothing has changed
        ' since (`calcChanged = 0`).
        If (calcDone > 0) And (calcChanged = 0) Then
            Dim fr As New frmShowResult
            ' When `calcDone` is 1, the material view controls on the result form are disabled.
            If (calcDone < 2) Then
                fr.lnkShowMat.Enabled = False
                fr.lstMatItem.Enabled = False
            End If
            fr.ShowDialog()
            ' Runs after the modal dialog closes, so the data files are removed once viewing ends.
            killWallMat()               'Matlabデータファイル削除
        Else
            showError("計算を実行してください")
        End If

    End Sub

    '== 単位管理モーメント図の (Plus/Minus) 表示変更で再描画
    Private Sub chkMoment_CheckedChanged(sender As Object, e As EventArgs) Handles chkMoment.CheckedChanged

        ' The checkbox changes only the drawing for result 6, so other states need no redraw.
        If (curResult = 6) Then picCanvas.Refresh()

    End Sub

#End Region

#Region "ZOOM in/out"

    '== Zoom in
    Private Sub btnZoomIn_Click(sender As Object, e As EventArgs) Handles btnZoomIn.Click  '拡大ボタン

        ' `zoomNum` stays within 0 to `maxZoom`; the pixel length and scale are recomputed before
        ' `Refresh`, so the paint uses the new level.
        If zoomNum >= maxZoom Then Exit Sub
        zoomNum += 1
        setLenPix()
        setScale()
        picCanvas.Refresh()
        setStatus()

    End Sub


    '== Zoom out
    Private Sub btnZoomOut_Click(sender As Object, e As EventArgs) Handles btnZoomOut.Click  '縮小ボタン

        ' At level 0, zooming out does nothing.
        If zoomNum <= 0 Then Exit Sub
        zoomNum -= 1
        setLenPix()
        setScale()
        picCanvas.Refresh()
        setStatus()

    End Sub

#End Region

#Region "COLOR"

    '== Color Change
    Private Sub cboColor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboColor.SelectedIndexChanged

        ' The selected combo index is passed straight through as the colour scheme number.
        setColor(cboColor.SelectedIndex)

    End Sub

#End Region

#Region "SAVE and OPEN"

    '== Named Save
    Private Sub mnuName_Click(sender As Object, e As EventArgs) Handles mnuName.Click

        ' Empty data is refused before the dialog opens.
        If isEmpty() Then                                       '--- No Data
            showError(msgEmpty)
        ElseIf (SaveFileDialog1.ShowDialog() = DialogResult.OK) Then
            If (isPlanView) Then putPlanData()
            ' A positive result from `dataToFile` means success; only then do the current path,
            ' name, title, saved state and recent list change.
            If dataToFile(SaveFileDialog1.FileName) > 0 Then
                curPath = SaveFileDialog1.FileName                  '現在のファイル情報を設定
                curName = Path.GetFileNameWithoutExtension(curPath)
                setTitleBar()
                saveChanged = 0
                setRecentFile(SaveFileDialog1.FileName)             'Recent File に追加
            End If
        End If

    End Sub


    '== Save
    Private Sub mnuSave_Click(sender As Object, e As EventArgs) Handles mnuSave.Click

        ' With no current path, Save behaves as Save As and shows the dialog.
        If (curPath = "") Then                              '--- Save As
            mnuName_Click(sender, e)
        Else
            If isPlanView Then putPlanData()
            ' An empty name is passed instead of a dialog path; on success the current path is
            ' added to the recent list.
            If dataToFile("") > 0 Then
                saveChanged = 0
                setRecentFile(curPath)                          'Recent File に追加
            End If
        End If

    End Sub


    '== 変更があれば保存を確かめる. 続けてよいとき (変更なし, 保存した, 保存しない) True,
    '   キャンセルか保存されなかったとき False
    Private Function saveIfChanged(sender As Object, e As EventArgs) As Boolean
        ' `showConfirm` with mode 1 returns 1 to save, -1 to cancel, or another value to go on
        ' without saving, which falls through to `True`.
        If (saveChanged > 0) Then                           '--- Editing Data is exist
            Select Case showConfirm(msgSave, 1)             '確認メッセージ (保存する)
                ' If the save dialog is cancelled or the write fails, `saveChanged` stays above 0
                ' and the result is `False`, so the caller stops.
                Case 1 : mnuSave_Click(sender, e) : Return Not (saveChanged > 0)   '保存する
                Case -1 : Return False                      'キャンセル
            End Select
        End If
        Return True
    End Function


    '== Save Button
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        mnuSave_Click(sender, e)

    End Sub


    '== Show Open File Dialog
    Private Sub mnuOpen_Click(sender As Object, e As EventArgs) Handles mnuOpen.Click

        ' The file is picked before the unsaved-changes prompt; cancelling that prompt leaves the
        ' current data open.
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        If Not saveIfChanged(sender, e) Then Exit Sub
        showData(OpenFileDialog1.FileName)

    End Sub


    '== Open Button
    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click

        mnuOpen_Click(sender, e)

    End Sub

#End Region

#Region "PRINT"

    '== Print Style Dialog
    Private Sub btnPrnStyle_Click(sender As Object, e As EventArgs) Handles btnPrnStyle.Click

        ' `fr.job` chooses what follows an OK: 1 prints, 2 previews, and any other value does
        ' nothing.
        Dim fr As New frmSetPrint
        fr.done = calcDone
        If fr.ShowDialog() = DialogResult.OK Then
            If fr.job = 1 Then
                btnPrint_Click(sender, e)
            ElseIf fr.job = 2 Then
                btnPreview_Click(sender, e)
            End If
        End If

    End Sub

    '== Print Page
    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' `prnPageCount` drives paging across calls: 0 means no job is active, and 1 marks the
        ' first page.
        If prnPageCount = 0 Then Exit Sub
        ' Layout is initialised from the page size once per job, on the first page only.
        If prnPageCount = 1 Then printing.initPrint(e.Graphics, e.PageBounds.Width, e.PageBounds.Height)
        ' A return of 1 ends the job; the counter goes back to 0, so later `PrintPage` events draw
        ' nothing until a new job sets it to 1.
        If printing.printOnePage(e.Graphics) = 1 Then
            prnPageCount = 0
            e.HasMorePages = False
            Exit Sub
        End If
        ' For a three-page job, the counter runs 1, 2, 3, and the third call gets 1 back and
        ' stops.
        prnPageCount += 1
        prnMaxPage += 1
        e.HasMorePages = True

    End Sub

    '== Preview
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click

        If isEmpty() Then
            showError(msgEmpty)
            Exit Sub
        End If
        ' `calc` is set before `setPrnContents`, so the chosen contents match the calculation
        ' state; a negative return means nothing to print.
        printing.calc = calcDone
        If printing.setPrnContents() < 0 Then
            showError("印刷する項目がありません")
            Exit Sub
        End If
        ' The on-screen plan is stored before page rendering reads the data.
        If isPlanView Then putPlanData()
        ' The preview control renders by raising `PrintPage`, so the counter must be 1 beforehand.
        prnPageCount = 1
        Dim fr As New frmPreview
        fr.PrintPreviewControl1.Document = PrintDocument1
        ' Confirming the preview starts a real print, which repeats the checks and shows the
        ' printer dialog.
        If fr.ShowDialog() = DialogResult.OK Then btnPrint_Click(sender, e)

    End Sub

    '== Print
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click

        If isEmpty() Then
            showError(msgEmpty)
            Exit Sub
        End If
        printing.calc = calcDone
        If printing.setPrnContents() < 0 Then
            showError("印刷する項目がありません")
            Exit Sub
        End If
        If isPlanView Then putPlanData()
        ' A fresh `PrinterSettings` object is assigned each time, so the dialog does not start
        ' from the last job's choices.
        PrintDialog1.PrinterSettings = New PrinterSettings
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            ' The counter is reset to 1 only once the user confirms, just before `Print` raises
            ' the page events.
            prnPageCount = 1
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            PrintDocument1.Print()
            ' Mono's print dialog wrapped the document's controller on OK; a later preview would
            ' keep it and print to the printer. frmPreview resets it the same way.
            PrintDocument1.PrintController = New StandardPrintController
        End If

    End Sub

    '== Print Setting Dialog
    Private Sub mnuPrnStyle_Click(sender As Object, e As EventArgs) Handles mnuPrnStyle.Click

        btnPrnStyle_Click(sender, e)

    End Sub

    '== Page Setup Dialog
    Private Sub mnuPageSetup_Click(sender As Object, e As EventArgs) Handles mnuPageSetup.Click

        ' The page setup dialog starts from fresh settings, and only OK copies the result into
        ' `DefaultPageSettings`.
        PageSetupDialog1.PageSettings = New Drawing.Printing.PageSettings
        PageSetupDialog1.Document = PrintDocument1
        If (PageSetupDialog1.ShowDialog = DialogResult.OK) Then
            PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
        End If

    End Sub

    '== Print
    Private Sub mnuPrint_Click(sender As Object, e As EventArgs) Handles mnuPrint.Click

        btnPrint_Click(sender, e)

    End Sub

    '== Preview
    Private Sub mnuPreview_Click(sender As Object, e As EventArgs) Handles mnuPreview.Click

        btnPreview_Click(sender, e)

    End Sub

#End Region

#Region "EXIT"

    '== End
    Private Sub mnuEnd_Click(sender As Object, e As EventArgs) Handles mnuEnd.Click

        ' `Close` raises `FormClosing`, so exiting from the menu also goes through the save
        ' prompt.
        Close()

    End Sub


    '== ウィンドウクローズ時に保存が必要
    Private Sub frmMain_FormClosing(sender As System.Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' An answer of 0 closes without saving, and -1 or a failed save keeps the form open.
        If Not saveIfChanged(sender, e) Then e.Cancel = True

    End Sub


    '== tempFile 削除
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed

        ' Runs only after closing was not cancelled; the registry and recent files are written
        ' before the temporary files are removed.
        putRegistry()                                           'レジストリに終了位置と開始完了頁を記録
        saveRecentFile()                                        'Recent File の保存
        ' Each temporary file is deleted only if it exists, so a missing one raises no error.
        If File.Exists(pathBeam) Then File.Delete(pathBeam)                         'Tempファイルあれば消去
        If File.Exists(pathWall) Then File.Delete(pathWall)                         'Tempファイルあれば消去
        If File.Exists(pathCantiBeam) Then File.Delete(pathCantiBeam)               'Tempファイルあれば消去
        killWallMat()                                           'Matlabデータファイル削除

    End Sub

#End Region

#Region "MENU"

    '== Call Calculation Event
    Private Sub mnuCalc_Click(sender As Object, e As EventArgs) Handles mnuCalc.Click

        btnCalc_Click(sender, e)

    End Sub


    '== Call Result Event
    Private Sub mnuResult_Click(sender As Object, e As EventArgs) Handles mnuResult.Click

        btnResult_Click(sender, e)

    End Sub


    '== Call Refresh Plan Event
    Private Sub mnuDraw_Click(sender As Object, e As EventArgs) Handles mnuDraw.Click

        picCanvas.Refresh()

    End Sub


    '== Call Zoom In Event
    Private Sub mnuZoomIn_Click(sender As Object, e As EventArgs) Handles mnuZoomIn.Click

        btnZoomIn_Click(sender, e)

    End Sub


    '== Call Zoom Out Event
    Private Sub mnuZoomOut_Click(sender As Object, e As EventArgs) Handles mnuZoomOut.Click

        btnZoomOut_Click(sender, e)

    End Sub


    '== Open Website
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click   'ヘルプボタン

        openDoc("https://www.vendor.example/ezwall/ezwall.html")

    End Sub

    '== Open Manual
    Private Sub mnuManual_Click(sender As Object, e As EventArgs) Handles mnuManual.Click

        openDoc("https://www.vendor.example/ezwall/manual.pdf")

    End Sub

    '== Call ShowHelp Event
    Private Sub mnuShowHelp_Click(sender As Object, e As EventArgs) Handles mnuShowHelp.Click

        openDoc("https://www.vendor.example/ezwall/ezwall.html")

    End Sub

    '== Open Tutrial
    Private Sub mnuTutrial_Click(sender As Object, e As EventArgs) Handles mnuTutrial.Click

        ' `curDir` is joined directly with a backslash path, so it must end with a separator.
        Dim filePath As String = curDir & "docs\tutrial.pdf"
        If File.Exists(filePath) Then
            openDoc(filePath)
        Else
            showError("ファイルが見つかりません")
        End If

    End Sub

    '== Open History
    Private Sub mnuHistory_Click(sender As Object, e As EventArgs) Handles mnuHistory.Click

        Dim filePath As String = curDir & "docs\history.htm"
        If File.Exists(filePath) Then
            openDoc(filePath)
        Else
            showError("ファイルが見つかりません")
        End If

    End Sub

    '== Run Update Program
    Private Sub mnuUpdate_Click(sender As Object, e As EventArgs) Handles mnuUpdate.Click

        Dim filePath As String = curDir & "wiseupdt.exe"
        If File.Exists(filePath) Then
            ' Unlike `openDoc`, this start is not wrapped in a `Try`.
            System.Diagnostics.Process.Start(filePath)
        Else
            showError("ファイルが見つかりません")
        End If

    End Sub


    '== ブラウザや文書を開く. 失敗してもプログラムは終了しない
    Private Sub openDoc(ByVal target As String)
        Try
            ' Used for both web addresses and local files; only `Win32Exception` triggers the
            ' fallback.
            System.Diagnostics.Process.Start(target)
        Catch ex As System.ComponentModel.Win32Exception
            ' Mono finds the desktop opener but does not run it, so it is started by name.
            Try
                ' The target is wrapped in quotes so a path with spaces reaches the opener as one
                ' argument.
                System.Diagnostics.Process.Start("xdg-open", """" & target & """")
            Catch
                showError("開くことができません : " & target)
            End Try
        End Try
    End Sub

    '== Show AboutBox
    Private Sub mnuAbout_Click(sender As Object, e As EventArgs) Handles mnuAbout.Click

        Dim fr As New frmAbout()
        fr.ShowDialog()

    End Sub


    '== Move Building
    Private Sub mnuMove_Click(sender As Object, e As EventArgs) Handles mnuMove.Click

        ' Moving needs data; on OK, plan and frame positions and the scale are recomputed before
        ' the redraw.
        If isEmpty() Then
            showError(msgEmpty)
            Exit Sub
        End If
        Dim fr As New frmBldMove
        If fr.ShowDialog() = DialogResult.OK Then
            ' `fr.edited` is passed on, so the changed flag follows what the dialog reports.
            setChanged(fr.edited)
            setPosPlan()
            setPosFrame()
            setScale()
            picCanvas.Refresh()
        End If

    End Sub

#End Region

#Region "MEMBER DESIGN"

    '== Show Material
    Private Sub lnkShowMat_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkShowMat.LinkClicked

        Dim idx As Integer = lstMatItem.SelectedIndex                       'Current Item Index
        ' Item 2 needs `listCantiBeam` to hold more than one entry; with a count of 1 or less, it
        ' reports that there is no member.
        If (idx = 2) And (listCantiBeam.Count <= 1) Then
            showInformation("該当する部材がありません")
            Exit Sub
        End If
        ' The list index is passed as one greater, so index 0 runs mode 1; with no selection,
        ' index -1 passes 0.
        runMatExe(idx + 1)

    End Sub


    '== Sub Member Setting
    Private Sub lnkSubMemb_LinkClicked_1(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSubMemb.LinkClicked

        Dim fr As New frmSubMemb
        fr.done = calcDone
        fr.method = beamMethod
        fr.ShowDialog()
        ' The method is read back whatever way the dialog closes.
        beamMethod = fr.method

    End Sub


    '== Print Material
    Private Sub lnkPrintMat_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkPrintMat.LinkClicked

        ' The registry is written before `runMatExe(99)`, and `PageNum2` is read back only after
        ' that call returns.
        putRegistry()
        runMatExe(99)
        Try
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(keyStart, True)
            If key Is Nothing Then
                prnPageNum2 = 1
            Else
                ' A missing key, a missing value or any exception leaves `prnPageNum2` at 1.
                prnPageNum2 = key.GetValue("PageNum2", 1)
                key.Close()
            End If
        Catch ex As Exception
            prnPageNum2 = 1
        End Try

    End Sub

#End Region

End Class
