Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub initStatusBar()
        ' Until a building exists the status bar asks for one.
        lblStatus.Text = If(isEmpty(), msgEmpty, "")
    End Sub

    ''' <summary>
    ''' flag > 0 marks the model as unsaved and the results as stale; 0 changes nothing.
    ''' </summary>
    Private Sub setChanged(ByVal flag As Integer)
        If flag > 0 Then
            saveChanged = 1
            calcChanged = 1
        End If
    End Sub

#Region "Recent File"

    '== 最近使ったファイルの読み込み (件数 + OneFile の配列)
    Private Sub readRecentFile()
        ' Cleared first, so a missing or unreadable file leaves no recent entries and
        ' showRecentFile hides every menu item.
        listRecent = Nothing
        If File.Exists(pathRecent) Then
            Dim n As Integer = 0
            Try
                FileOpen(1, pathRecent, OpenMode.Binary, OpenAccess.Read)
                ' The stored layout is an Integer count followed by the OneFile records. A count
                ' of zero or less skips the array read and leaves listRecent Nothing.
                FileGet(1, n)
                If n > 0 Then
                    ReDim listRecent(n - 1)
                    FileGet(1, listRecent)
                End If
                FileClose(1)
            Catch ex As Exception
                ' Any read failure closes the handle, drops the partial list and deletes the file,
                ' so the same file is not read again on the next start.
                FileClose(1)
                listRecent = Nothing
                File.Delete(pathRecent)
            End Try
        End If
        showRecentFile()
    End Sub

    '== 最近使ったファイルに追加 (新しい順, 最大5件)
    Private Sub setRecentFile(ByVal filePath As String)
        ' The new entry goes first, then the old ones in their order, skipping the same path
        ' compared without case, up to five in all. For example, [A,B,C,D,E] and opening C gives
        ' [C,A,B,D,E], while opening F gives [F,A,B,C,D] and E drops off.
        Dim list As New List(Of OneFile)
        Dim one As OneFile
        one.filePath = filePath
        one.fileName = Path.GetFileName(filePath)
        one.fileTime = Format(Now, "yyyy/MM/dd HH:mm")
        list.Add(one)
        If listRecent IsNot Nothing Then
            For Each f As OneFile In listRecent
                If list.Count < 5 AndAlso String.Compare(f.filePath, filePath, True) <> 0 Then list.Add(f)
            Next
        End If
        ' Only the in-memory list and the menu change here. The file is written by saveRecentFile.
        listRecent = list.ToArray()
        showRecentFile()
    End Sub

    '== 最近使ったファイルの保存
    Private Sub saveRecentFile()
        Try
            ' The old file is removed before the empty check, so an empty list leaves no file and
            ' the next readRecentFile finds nothing.
            If File.Exists(pathRecent) Then File.Delete(pathRecent)
            If listRecent Is Nothing OrElse listRecent.Count = 0 Then Exit Sub
            FileOpen(1, pathRecent, OpenMode.Binary, OpenAccess.Write)
            ' Count first, then the records, which is the layout readRecentFile expects.
            FilePut(1, listRecent.Count)
            FilePut(1, listRecent)
            FileClose(1)
        Catch ex As Exception
            FileClose(1)
        End Try
    End Sub

    '== メニューの表示 "k (path)" (mnuRecent0_Click が括弧の中をパスとして読む)
    Private Sub showRecentFile()
        ' The five menu items map to list indexes 0 to 4. Entries beyond the fifth, for example
        ' from a longer file read at startup, are never shown.
        Dim items() As ToolStripMenuItem = {mnuRecent0, mnuRecent1, mnuRecent2, mnuRecent3, mnuRecent4}
        Dim n As Integer = If(listRecent Is Nothing, 0, listRecent.Count)
        For k As Integer = 0 To 4
            If k < n Then
                ' For example, a second entry with the path D:\a.ezw shows as "2 (D:\a.ezw)".
                items(k).Text = CStr(k + 1) & " (" & listRecent(k).filePath & ")"
                items(k).ToolTipText = listRecent(k).fileName & "  " & listRecent(k).fileTime
                items(k).Visible = True
            Else
                items(k).Text = CStr(k + 1)
                items(k).Visible = False
            End If
        Next
        mnuRecentFile.Enabled = n > 0
    End Sub

#End Region

#Region "Position"

    '== 節点の平面位置 (mm, 斜め軸の移動を含む)
    Private Sub setPosPlan()
        ' Every slot is zeroed first, so axes beyond the current xnum and ynum hold no stale
        ' positions.
        Dim i, j As Integer
        Dim sx As Integer, sy As Integer
        For i = 0 To maxAxis
            For j = 0 To maxAxis
                posPlan(i, j, 0) = 0
                posPlan(i, j, 1) = 0
            Next
        Next
        sx = 0
        For i = 0 To shape.xnum - 1
            sy = 0
            For j = 0 To shape.ynum - 1
                ' X and Y are running sums of the span lengths, for example xlen {3000, 4000}
                ' gives x = 0, 3000, 7000. shape2.dir picks the axis the move is added to: 1 moves
                ' X, 2 moves Y, and any other value moves nothing. The move is added to the node
                ' only and not to the sum, so it does not shift the later nodes.
                posPlan(i, j, 0) = sx + If(shape2.dir = 1, shape2.move(i, j), 0)
                posPlan(i, j, 1) = sy + If(shape2.dir = 2, shape2.move(i, j), 0)
                ' The last node on a line adds no span, so ylen is read only for indexes 0 to
                ' ynum-2.
                If j < shape.ynum - 1 Then sy += shape.ylen(j)
            Next
            If i < shape.xnum - 1 Then sx += shape.xlen(i)
        Next
    End Sub

    '== 各通りに沿った節点の位置 (Y通り 0..ynum-1, X通り ynum..) 斜めの区間は実長
    Private Sub setPosFrame()
        ' Rows 0 to ynum-1 run along X at a fixed j, and rows from ynum run along Y at a fixed i.
        ' Each node adds lenLine of the segment from the previous node.
        Dim i, j As Integer
        Dim pos As Double
        For i = 0 To 2 * maxAxis
            For j = 0 To maxAxis
                posFrame(i, j) = 0
            Next
        Next
        For j = 0 To shape.ynum - 1
            ' The run starts from the first node's own coordinate, so a moved first node offsets
            ' the whole line.
            pos = posPlan(0, j, 0)
            ' The sum is kept in Double and rounded only where it is stored, so the rounding of
            ' one span does not carry into the next.
            posFrame(j, 0) = CInt(pos)
            For i = 1 To shape.xnum - 1
                pos += lenLine(posPlan(i - 1, j, 0), posPlan(i - 1, j, 1), posPlan(i, j, 0), posPlan(i, j, 1))
                posFrame(j, i) = CInt(pos)
            Next
        Next
        For i = 0 To shape.xnum - 1
            pos = posPlan(i, 0, 1)
            posFrame(shape.ynum + i, 0) = CInt(pos)
            For j = 1 To shape.ynum - 1
                pos += lenLine(posPlan(i, j - 1, 0), posPlan(i, j - 1, 1), posPlan(i, j, 0), posPlan(i, j, 1))
                posFrame(shape.ynum + i, j) = CInt(pos)
            Next
        Next
    End Sub

#End Region

#Region "Calc"

    '== 計算の実行
    Private Sub btnCalc_Click(sender As Object, e As EventArgs) Handles btnCalc.Click
        If isEmpty() Then
            showError(msgEmpty)
            Exit Sub
        End If
        ' The edits on the open plan are copied into listFloor before calculating, so the
        ' calculation sees them.
        If isPlanView Then putPlanData()
        setPosPlan()
        setPosFrame()
        ' One bay gives at most six zones, so this sizes TCalc's zone arrays for every frame.
        maxZone = 6 * maxSpan
        initInfoList(0)
        lvInfo.Items.Clear()
        ' The stages are 0 for no results, 1 after TCalc and 2 after TCalcMat. TCalcMat runs only
        ' when TCalc returns a positive value.
        calcDone = 0
        Try
            If New TCalc().doCalc() > 0 Then
                calcDone = 1
                Dim mat As New TCalcMat
                mat.doCalc()
                calcDone = 2
            End If
        Catch ex As Exception
            ' calcDone keeps the stage already reached, so TCalc results stay usable if TCalcMat
            ' throws.
            showError("計算中にエラーが発生しました")
        End Try
        ' The results count as current even after a failed run, until the next setChanged.
        calcChanged = 0
        ' Entry 0 of listInfo is not shown.
        For i As Integer = 1 To listInfo.Count - 1
            showInfo(listInfo(i).message, listInfo(i).imgIndex, listInfo(i).floor, listInfo(i).frame, listInfo(i).axis)
        Next
        If calcDone > 0 Then showInfo("計算が終了しました", 1, -1, -1, -1)
        ' TCalc writes the cantilever results into slots 19 to 22 of listFloor.
        If isPlanView Then plan = getPlanData(CInt(curFloor))
        setStatus()
        picCanvas.Refresh()
    End Sub

    '== メッセージの表示 (imgIndex 1 : 情報, 2 : 警告, 3 : エラー)
    Private Sub showInfo(ByVal msg As String, ByVal imgIndex As Integer,
                         ByVal floor As Integer, ByVal frame As Integer, ByVal axis As Integer)
        ' imgIndex is also the item's image index in the ListView's image list.
        lvInfo.Items.Add(New ListViewItem(strInfo(msg, imgIndex, floor, frame, axis), imgIndex))
    End Sub

    '== Matlabデータファイル削除 (ezWallMat が作業フォルダに残す出力と, リスト編集の控え)
    Private Sub killWallMat()
        Try
            ' Any failure silently ends the remaining deletes.
            For Each f As String In Directory.GetFiles(pathWork, "ezwmat*")
                File.Delete(f)
            Next
            If File.Exists(pathList1) Then File.Delete(pathList1)
            If File.Exists(pathList2) Then File.Delete(pathList2)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "List Cleanup"

    '== 配置と他のリストから参照されていないリストを削除 (used = -1). 戻り値は削除数
    '   {大梁, 壁, 床荷重, スラブ, 小梁, 床組, 追加荷重}
    Private Function listCleanup() As Integer()
        Dim ref()() As Integer = listRefCount()
        ' There are seven counts, indexed as in the list above and as in the arrays returned by
        ' listRefCount.
        Dim del(6) As Integer
        del(0) = deleteUnused(ref(0), Function(i) listBeam(i).used, Sub(i) listBeam(i).used = -1)
        del(1) = deleteUnused(ref(1), Function(i) listWall(i).used, Sub(i) listWall(i).used = -1)
        del(5) = deleteUnused(ref(5), Function(i) listSlabSet(i).used, Sub(i) listSlabSet(i).used = -1)
        del(6) = deleteUnused(ref(6), Function(i) listUserLoad(i).used, Sub(i) listUserLoad(i).used = -1)
        ' Slabs and sub-beams are referenced only by the slab sets kept, and loads only by the
        ' slabs kept, so they are counted again after the deletes before them.
        ref = listRefCount()
        del(3) = deleteUnused(ref(3), Function(i) listSlab(i).used, Sub(i) listSlab(i).used = -1)
        del(4) = deleteUnused(ref(4), Function(i) listSubBeam(i).used, Sub(i) listSubBeam(i).used = -1)
        del(2) = deleteUnused(listRefCount()(2), Function(i) listLoad(i).used, Sub(i) listLoad(i).used = -1)
        Return del
    End Function

    Private Function deleteUnused(ByVal refCount() As Integer, ByVal used As Func(Of Integer, Integer),
                                  ByVal delete As Action(Of Integer)) As Integer
        Dim num As Integer = 0
        ' Index 0 is never deleted. Entries already marked -1 are not counted again, so a second
        ' run returns zeros. For example, refCount {x,2,0,0} with used {x,0,0,-1} deletes only
        ' index 2 and returns 1.
        For i As Integer = 1 To refCount.Count - 1
            If used(i) >= 0 AndAlso refCount(i) = 0 Then
                delete(i)
                num += 1
            End If
        Next
        Return num
    End Function

#End Region

#Region "File"

    ' The first Integer of a .ezw file.
    Private Const fileVersion As Integer = 1

    '== データの保存 (成功で 1). "" は現在のファイル
    Private Function dataToFile(ByVal filePath As String) As Integer
        If filePath = "" Then filePath = curPath
        Try
            ' Binary mode does not shorten an existing file.
            If File.Exists(filePath) Then File.Delete(filePath)
            FileOpen(1, filePath, OpenMode.Binary, OpenAccess.Write)
            ' The write order here must match the read order in showData exactly. A layout change
            ' also needs a new fileVersion.
            FilePut(1, fileVersion)
            FilePut(1, shape)
            FilePut(1, shape2)
            FilePut(1, listBeam.Count) : FilePut(1, listBeam)
            FilePut(1, listWall.Count) : FilePut(1, listWall)
            FilePut(1, listLoad.Count) : FilePut(1, listLoad)
            FilePut(1, listSlab.Count) : FilePut(1, listSlab)
            FilePut(1, listSubBeam.Count) : FilePut(1, listSubBeam)
            FilePut(1, listSlabSet.Count) : FilePut(1, listSlabSet)
            FilePut(1, listUserLoad.Count) : FilePut(1, listUserLoad)
            ' FilePut takes one-dimensional arrays only, so each plan goes through a flat copy.
            Dim flat(listFloor(0).dati.Length - 1) As Integer
            For k As Integer = 0 To 3
                Buffer.BlockCopy(listFloor(k).dati, 0, flat, 0, flat.Length * 4)
                FilePut(1, flat)
            Next
            FilePut(1, print)
            FileClose(1)
        Catch ex As Exception
            FileClose(1)
            showError("ファイルを保存できません")
            Return 0
        End Try
        Return 1
    End Function

    '== データの読み込みと表示
    Private Sub showData(ByVal filePath As String)
        Dim ok As Boolean = True
        Dim n As Integer, i As Integer
        ' Every list is sized by its init routine first, because FileGet fills arrays as they
        ' are dimensioned.
        clearModel()
        Try
            FileOpen(1, filePath, OpenMode.Binary, OpenAccess.Read)
            FileGet(1, n)
            ' Any other version goes to the Catch block, which reports the error and leaves an
            ' empty model.
            If n <> fileVersion Then Throw New InvalidDataException()
            FileGet(1, shape)
            FileGet(1, shape2)
            FileGet(1, n)
            For i = 0 To n - 1 : initBeamList(i) : Next
            FileGet(1, listBeam)
            FileGet(1, n)
            For i = 0 To n - 1 : initWallList(i) : Next
            FileGet(1, listWall)
            FileGet(1, n)
            For i = 0 To n - 1 : initLoadList(i) : Next
            FileGet(1, listLoad)
            FileGet(1, n)
            ' Slabs use a plain ReDim, so a count of 0 gives an empty array rather than the one
            ' blank entry that initData makes.
            ReDim listSlab(n - 1)
            FileGet(1, listSlab)
            FileGet(1, n)
            For i = 0 To n - 1 : initSubBeamList(i) : Next
            FileGet(1, listSubBeam)
            FileGet(1, n)
            For i = 0 To n - 1 : initSlabSetList(i) : Next
            FileGet(1, listSlabSet)
            FileGet(1, n)
            For i = 0 To n - 1 : initUserLoadList(i) : Next
            FileGet(1, listUserLoad)
            ' This uses the same buffer size rule as dataToFile, so the floors are read back in
            ' the same slices.
            Dim flat(listFloor(0).dati.Length - 1) As Integer
            For k As Integer = 0 To 3
                FileGet(1, flat)
                Buffer.BlockCopy(flat, 0, listFloor(k).dati, 0, flat.Length * 4)
            Next
            FileGet(1, print)
            FileClose(1)
        Catch ex As Exception
            FileClose(1)
            ok = False
            showError("ファイルを読み込めません")
            ' Clearing again throws away whatever was read before the failure.
            clearModel()
        End Try

        ' The path is adopted only on success. On failure clearModel has already emptied curPath
        ' and curName, so showModel shows an untitled empty model.
        If ok Then
            curPath = filePath
            curName = Path.GetFileNameWithoutExtension(filePath)
        End If
        showModel()
        If ok Then setRecentFile(filePath)
    End Sub

    '== 空のモデル. initShape と initShape2 は配列を作るだけなので, 軸数や移動方向なども消す
    Private Sub clearModel()
        shape = New BldInfo
        initShape()
        shape2 = New BldInfo2
        initData()
    End Sub

    '== 新しいモデル (新規作成, 読み込み) を最初の階から表示する. 結果とメッセージは消す
    Private Sub showModel()
        setTitleBar()
        ' A freshly opened or new model counts as saved and not yet calculated.
        saveChanged = 0
        calcChanged = 0
        calcDone = 0
        lvInfo.Items.Clear()
        ' The positions are computed before the first paint, because the canvas draws from posPlan
        ' and posFrame.
        setPosPlan()
        setPosFrame()
        ' plan and the scale are set before initControl, whose tab and floor resets repaint the
        ' new floor 0.
        isPlanView = True
        curFloor = 0
        plan = getPlanData(0)
        setScale()
        initControl()
        setStatus()
        initStatusBar()
        picCanvas.Refresh()
    End Sub

    '== 起動後に一度だけ: 引数に .ezw ファイルがあれば開く
    Private Sub showOpening()
        ' opening is set whether or not a file is opened.
        opening = 1
        Dim args() As String = Environment.GetCommandLineArgs()
        ' Only the first argument is checked. Its extension is compared in lower case, so .EZW
        ' also opens, and a missing file is ignored without a message.
        If args.Length > 1 AndAlso LCase(Path.GetExtension(args(1))) = ".ezw" AndAlso File.Exists(args(1)) Then
            showData(args(1))
        End If
    End Sub

#End Region

End Class
