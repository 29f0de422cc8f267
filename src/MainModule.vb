' Holds the program's shared building model in module-level structures and arrays, along with the
' helpers that create, look up, lay out and save it. Each list grows one slot at a time through
' its init routine, which ReDim Preserves the outer array and then sizes the new entry's inner
' arrays. Every find, sort and sum helper starts at index 1 and skips entries whose used is
' negative. The plan grid in listFloor and the spans in shape feed makeFrameData, getAxisNum and
' the zone helpers. The temp*List functions write or read whole lists in binary form, and
' runMatExe passes such a file to an external executable and waits for it to exit.
Imports System.IO

Module MainModule
    ''' <summary>
    ''' Folder prefix that runMatExe joins directly to an executable name, so it must end with its
    ''' own separator.
    ''' </summary>
    Public curDir As String
    Public colorText As Color
    ''' <summary>
    ''' Declared without As, so this field is typed Object and holds a boxed Integer; colorMode,
    ''' prnPageCount, prnMaxPage and prnDocumentName are declared the same way.
    ''' </summary>
    Public numInfo = 0
    Public colorMode = 0

    ' データ定義---------------------------------------------------------------------
    ' 軸組情報(建物)
    Structure BldInfo
        ''' <summary>
        ''' The counts limit how much of each array the layout code reads. initShape sizes the
        ''' arrays from the max constants instead, so xnum, ynum and znum never resize anything.
        ''' </summary>
        Dim xnum As Integer                        ' X軸数
        Dim ynum As Integer                        ' Y軸数
        Dim znum As Integer                        ' 階数
        ''' <summary>
        ''' One value per gap between neighbouring axes. getAxisNum and makeFrameData use entries 0
        ''' to xnum - 2, and ylen is used the same way with ynum.
        ''' </summary>
        Dim xlen() As Integer                      ' X軸長さ
        Dim ylen() As Integer                      ' Y軸長さ
        Dim zlen() As Integer                      ' 標準階高
        ''' <summary>
        ''' initShape sizes the name arrays to maxAxis + 1 and maxFloor + 1 entries; placeName
        ''' indexes them by axis or floor number.
        ''' </summary>
        Dim xname() As String                      ' X軸名
        Dim yname() As String                      ' Y軸名
        Dim zname() As String                      ' 階名
        Dim stdBeam() As Integer                   ' 標準梁番号
        Dim stdSlab() As Integer                   ' 標準床番号
        Dim area() As Double                       ' 各階面積
        Dim strLen() As Integer                    ' 文字幅
        ''' <summary>
        ''' initShape gives fixed starting values to slots 3, 4, 7, 8, 9 and 14; every other slot
        ''' starts at 0.
        ''' </summary>
        Dim dati() As Integer                      ' 各種データ
        Dim basement As Integer                    ' 地下面積対象の地下階数
        Dim height As Double                       ' 高さ
        Dim period As Double                       ' 固有周期(秒)
        Dim moment As Double                       ' 転倒モーメント計算高さ
    End Structure

    Structure BldInfo2
        Dim dir As Integer                         ' 方向
        ''' <summary>
        ''' Sized (maxAxis, maxAxis) by initShape2. isSlabRect compares entries along the edges of a
        ''' grid rectangle, and the choice of edges depends on dir.
        ''' </summary>
        Dim move(,) As Integer                     ' 間隔データ
        Dim minMovex As Integer                    ' 最小間隔
        Dim minMovey As Integer                    ' 最小間隔
        Dim maxMovex As Integer                    ' 最大間隔
        Dim maxMovey As Integer                    ' 最大間隔
    End Structure

    ''' <summary>
    ''' Arrays inside a structure start as Nothing, so initShape must run before any code indexes
    ''' shape, and initShape2 before any code indexes shape2.move.
    ''' </summary>
    Public shape As BldInfo
    Public shape2 As BldInfo2

    ' 階設定　小梁指定情報
    Structure OneSubBeam
        Dim name As String                         ' 設定番号
        Dim dati() As Integer                      ' 各種データ
        Dim used As Integer                        ' 識別
    End Structure

    ''' <summary>
    ''' Index 0 of every named list is never searched, sorted or counted. The find helpers return 0
    ''' to mean "not found", so slot 0 acts as a placeholder, and an entry with a negative used is
    ''' treated as removed.
    ''' </summary>
    Public listSubBeam() As OneSubBeam

    ' 階設定　小梁・スラブセット情報
    Structure OneSlabSet
        Dim name As String                         ' 設定名称
        Dim memo As String                         ' メモ
        Dim dati() As Integer                      ' 各種データ
        Dim type As Integer                        ' 形状番号
        Dim imgIndex As Integer                    ' 画像番号
        Dim used As Integer                        ' 識別
    End Structure

    Public listSlabSet() As OneSlabSet

    ' 用途別荷重情報
    Structure OneUserLoad
        Dim name As String                         ' 入力名称
        Dim memo As String                         ' メモ入力
        Dim type As Integer                        ' 入力方策
        Dim param() As Double                      ' 計算パラメータ
        Dim imgIndex As Integer                    ' 画像ファイル
        Dim used As Integer                        ' 識別
    End Structure

    Public listUserLoad() As OneUserLoad

    ' 階別　平面計画データ
    Structure OneFloor
        ''' <summary>
        ''' Sized (maxAxis, maxAxis, numPlanData) by initFloorList; the first two indices are grid
        ''' positions and the third is a slot. As listRefCount reads it, slots 0, 2 and 11–14 hold
        ''' listBeam indices, 4–5 listWall, 6 and 15–18 listSlabSet, and 9–10 listUserLoad.
        ''' makeFrameData treats a value of 0 as empty.
        ''' </summary>
        Dim dati(,,) As Integer
    End Structure

    Public listFloor() As OneFloor

    ' 梁情報
    Structure OneBeam
        Dim name As String                         ' 符号
        Dim dati() As Integer                      ' 各種データ
        Dim type As Integer                        ' 形状番号
        Dim used As Integer                        ' 使用階数
        Dim imgIndex As Integer                    ' 画像ファイル番号
    End Structure

    Public listBeam() As OneBeam
    Public pathBeam As String

    ' 壁情報
    Structure OneWall
        Dim name As String                         ' 壁名称
        Dim memo As String                         ' 入力情報
        Dim dati() As Integer                      ' 各種データ
        Dim imgIndex As Integer                    ' 画像ファイル番号
        Dim used As Integer                        ' 使用階数
    End Structure

    Public listWall() As OneWall
    Public pathWall As String

    ' 床情報
    Structure OneSlab
        Dim name As String                         ' 名称
        ''' <summary>
        ''' Index into listLoad; listRefCount counts it only while this slab's used is 0 or more.
        ''' </summary>
        Dim loadIndex As Integer                   ' 荷重番号
        Dim used As Integer                        ' 識別
    End Structure

    Public listSlab() As OneSlab

    ' 単位面積当たり荷重集計
    Public Const numZoneData = 6
    Structure OneLoad
        Dim name As String                         ' 名称
        Dim loadName() As String                   ' 荷重名称
        Dim dati() As Integer                      ' 各種データ
        ''' <summary>
        ''' Sized to numZoneData entries (0–5) by initLoadList.
        ''' </summary>
        Dim total() As Integer                     ' 計算結果
        Dim used As Integer                        ' 識別
    End Structure

    Public listLoad() As OneLoad
    Public pathCantiBeam As String

    ' 梁計算結果リスト
    Structure OneWallBeam
        Dim dati() As Integer                      ' 計算データ
        Dim resf() As Double                       ' 計算結果
    End Structure

    ''' <summary>
    ''' Wall-beam results; initWallBeamList gives each entry dati 0–15 and resf 0–35.
    ''' </summary>
    Public listWallBeam() As OneWallBeam
    ''' <summary>
    ''' Built from the OneWallBeam layout, but initCantiBeamList gives its entries smaller arrays:
    ''' dati 0–9 and resf 0–7.
    ''' </summary>
    Public listCantiBeam() As OneWallBeam

    ' 片持ち梁計算結果
    Structure OneCantiBeam
        Dim dati() As Integer                      ' 計算データ
        Dim resf() As Double                       ' 計算結果
    End Structure

    ' 壁柱計算結果リスト
    Structure OneWallCol
        Dim dati() As Integer                      ' 計算データ
        Dim rad As Double                          ' 傾斜角度
        Dim resf() As Double                       ' 計算結果
    End Structure

    Public listWallCol() As OneWallCol

    ' 一次設計の設定枠取り
    Structure OneInfoFrame
        Dim stdBeam() As Integer                   ' 標準梁番号
        Dim height() As Integer                    ' 標準梁せい
    End Structure

    Public infoFrame() As OneInfoFrame

    ' 計算結果データ
    Structure OneResult
        Dim resf() As Double                       ' 計算結果
        ''' <summary>
        ''' Sized (maxAxis, 1) by initResultList, which gives two columns for each axis position.
        ''' </summary>
        Dim xratio(,) As Double                    ' X方向割合
        Dim yratio(,) As Double                    ' Y方向割合
        Dim stdSlab As Integer                     ' 標準スラブNO
    End Structure

    Public listResult() As OneResult

    ' フレーム入力情報リスト
    Structure OneInfo
        Dim message As String                      ' メッセージ
        Dim imgIndex As Integer                    ' 画像インデックス
        ''' <summary>
        ''' Set to -1 when not given, the same convention placeName and strInfo use to leave out the
        ''' floor, frame or axis text.
        ''' </summary>
        Dim floor As Integer                       ' 対象階
        Dim frame As Integer                       ' 対象通り
        Dim axis As Integer                        ' 対象軸
    End Structure

    Public listInfo() As OneInfo

    Structure PrintData
        Dim title As String         ' タイトル
        Dim pageNum As Integer      ' 現在のページ番号
        Dim scale As Integer        '　印刷スケール
        ''' <summary>
        ''' initPrint sizes this to maxPrnItem + 1 flags, all False at the start.
        ''' </summary>
        Dim prnItem() As Boolean    ' 印刷項目
    End Structure

    Public print As PrintData

    ' ファイル情報
    Structure OneFile
        Dim fileTime As String
        Dim fileName As String
        Dim filePath As String
    End Structure


    ' 定数定義----------------------------------------------------------------------
    Public Const maxAxis = 11                      ' X,Y軸数の定数

    Public Const maxSpan = 10
    ''' <summary>
    ''' Arrays sized with maxFloor run 0–4, while zlen and strLen are sized maxFloor - 1 and so run
    ''' 0–3.
    ''' </summary>
    Public Const maxFloor = 4                      ' Floorの定数（0-3)
    Public Const maxStory = 3                      ' 標準階
    Public Const maxPrnItem = 25
    Public prevStat As Integer
    Public prevWidth As Integer
    Public prevHeight As Integer
    Public prevLeft As Integer
    Public prevTop As Integer
    Public prevZoom As Integer
    Public prevStyle As Integer

    Public prnPageCount = 0                    ' 印刷のページ数
    Public prnMaxPage = 0                      ' 印刷可能な最大ページ
    Public prnDocumentName = "かんたん壁式構造"


    ' 作業領域定義-------------------------------------------------------------------
    Public listRecent() As OneFile

    ' ゾーン情報
    Public maxZone As Integer
    ''' <summary>
    ''' The zone helpers index this as (frame number, floor, slot). The frame number is the same one
    ''' used with posFrame.
    ''' </summary>
    Public zoneInfo(,,) As Integer

    ' フレーム情報
    Public Const numPlanData = 25
    ''' <summary>
    ''' makeFrameData clears frame slots 0 to numFrameData, so its frame argument needs numFrameData
    ''' + 1 slots per span and floor.
    ''' </summary>
    Public Const numFrameData = 7

    ' 階情報
    Public posPlan(maxAxis, maxAxis, 1) As Integer
    ''' <summary>
    ''' The zone helpers read posFrame(target, 0) as the start coordinate of a frame's first zone.
    ''' The first index allows up to 2 * maxAxis + 1 frames, enough for the Y lines followed by the
    ''' X lines.
    ''' </summary>
    Public posFrame(2 * maxAxis, maxAxis) As Integer

    ''' <summary>
    ''' For any runMatExe job other than 1–3, this folder is passed to the executable with its
    ''' trailing separator removed.
    ''' </summary>
    Public pathWork As String


    ' その他関数---------------------------------------------------------------------
#Region "その他関数"
    ' データの初期化・保存-----------------------------------------------------------
    '
    Sub initShape()
        ' Allocates every shape array at its maximum size. ReDim leaves the numbers at 0 and the
        ' name strings at Nothing, so only the dati slots set below hold non-zero defaults.
        ReDim shape.xlen(maxAxis - 1)
        ReDim shape.ylen(maxAxis - 1)
        ReDim shape.zlen(maxFloor - 1)
        ReDim shape.xname(maxAxis)
        ReDim shape.yname(maxAxis)
        ReDim shape.zname(maxFloor)
        ReDim shape.stdBeam(maxFloor)
        ReDim shape.stdSlab(maxFloor)
        ReDim shape.area(maxFloor)
        ReDim shape.strLen(maxFloor - 1)
        ReDim shape.dati(15)

        shape.dati(3) = 100
        shape.dati(4) = 24
        shape.dati(7) = 21
        shape.dati(8) = 1
        shape.dati(9) = 1
        shape.dati(14) = 20

    End Sub
    Sub initShape2()
        ' Sized before isSlabRect reads it; all values start at 0.
        ReDim shape2.move(maxAxis, maxAxis)
    End Sub
    ' 階データリストの初期化
    Sub initFloorList(ByVal index As Integer)
        ' ReDim Preserve keeps the entries below index. Calling with an index lower than the
        ' current top cuts off the later floors, and the dati allocation then resets this floor's
        ' plan to zeros.
        ReDim Preserve listFloor(index)
        ReDim listFloor(index).dati(maxAxis, maxAxis, numPlanData)
    End Sub


    ' 梁情報の初期化
    Sub initBeamList(ByVal index As Integer)
        Dim i As Integer

        ' Same growth rule as initFloorList: an index inside the list replaces that entry with
        ' defaults, and an index below the top truncates the list.
        ReDim Preserve listBeam(index)
        ReDim listBeam(index).dati(25)
        listBeam(index).name = ""
        listBeam(index).dati(2) = 1

        ' Odd slots 3, 5, …, 13 get 2 and even slots 4, …, 14 get 0, so the twelve slots default
        ' in alternating pairs.
        For i = 3 To 14
            If i Mod 2 <> 0 Then
                listBeam(index).dati(i) = 2
            Else
                listBeam(index).dati(i) = 0
            End If
        Next i

        listBeam(index).dati(16) = 2
        listBeam(index).dati(17) = 200
        listBeam(index).used = 0
        listBeam(index).type = 0
        listBeam(index).imgIndex = 1

    End Sub

    ' 壁情報の初期化

    Sub initWallList(ByVal index As Integer)

        ' Only dati slots 10, 12 and 13 get non-zero defaults; all other slots start at 0.
        ReDim Preserve listWall(index)
        ReDim listWall(index).dati(15)
        listWall(index).name = ""
        listWall(index).memo = ""
        listWall(index).dati(10) = 1
        listWall(index).dati(12) = 200
        listWall(index).dati(13) = 2
        listWall(index).used = 0

    End Sub

    ' 荷重情報の初期化
    Sub initLoadList(ByVal index As Integer)
        Dim i As Integer

        ReDim Preserve listLoad(index)
        ' Five load names, a per-axis dati of maxAxis entries (0–10), and a total of numZoneData
        ' entries.
        ReDim listLoad(index).loadName(4)
        ReDim listLoad(index).dati(maxAxis - 1)
        ReDim listLoad(index).total(numZoneData - 1)

        listLoad(index).name = ""
        ' ReDim leaves string elements as Nothing, so each name is set to an empty string
        ' explicitly.
        For i = 0 To 4
            listLoad(index).loadName(i) = ""
        Next i
        listLoad(index).used = 0
    End Sub

    ' 小梁割付情報の初期化
    Sub initSubBeamList(ByVal index As Integer)
        ReDim Preserve listSubBeam(index)
        ReDim listSubBeam(index).dati(9)
        listSubBeam(index).name = ""
        listSubBeam(index).used = 0
    End Sub

    ' スラブセット情報の初期化
    Sub initSlabSetList(ByVal index As Integer)
        ' name and memo are not set here, so a new entry keeps Nothing for them. VB's = operator
        ' treats Nothing like "", so findSlabSetName("") can match such an entry.
        ReDim Preserve listSlabSet(index)
        ReDim listSlabSet(index).dati(12)
        listSlabSet(index).type = 0
        listSlabSet(index).imgIndex = 0
        listSlabSet(index).used = 0

    End Sub


    ' 階入力要素の初期化
    Sub initUserLoadList(ByVal index As Integer)
        ' name and memo are likewise left as Nothing; param gets five values, all 0.
        ReDim Preserve listUserLoad(index)
        ReDim listUserLoad(index).param(4)
        listUserLoad(index).imgIndex = 0
        listUserLoad(index).used = 0
    End Sub

    ' 梁計算結果の初期化
    Sub initWallBeamList(ByVal index As Integer)
        ReDim Preserve listWallBeam(index)
        ReDim listWallBeam(index).dati(15)
        ReDim listWallBeam(index).resf(35)
    End Sub

    Sub initWallColList(ByVal index As Integer)
        ReDim Preserve listWallCol(index)
        ReDim listWallCol(index).dati(15)
        ReDim listWallCol(index).resf(12)
    End Sub

    ' 片持ち梁計算結果の初期化
    Sub initCantiBeamList(ByVal index As Integer)
        ' Smaller arrays than a wall-beam entry, even though the structure type is the same.
        ReDim Preserve listCantiBeam(index)
        ReDim listCantiBeam(index).dati(9)
        ReDim listCantiBeam(index).resf(7)
    End Sub

    ' 集計結果の初期化
    Sub initResultList(ByVal index As Integer)
        ' resf has 51 slots, and both ratio arrays have two columns for each axis position.
        ReDim Preserve listResult(index)
        ReDim listResult(index).resf(50)
        ReDim listResult(index).xratio(maxAxis, 1)
        ReDim listResult(index).yratio(maxAxis, 1)
    End Sub


    ' 入力情報フレームの初期化
    Sub initInfoFrame(ByVal index As Integer)
        ' One standard beam number and one height for each floor index from 0 to maxFloor.
        ReDim Preserve infoFrame(index)
        ReDim infoFrame(index).stdBeam(maxFloor)
        ReDim infoFrame(index).height(maxFloor)

    End Sub

    ' フレーム情報の初期化
    Sub initInfoList(ByVal index As Integer, Optional ByVal message As String = "",
                     Optional ByVal imgIndex As Integer = -1, Optional ByVal floor As Integer = -1,
                     Optional ByVal frame As Integer = -1, Optional ByVal axis As Integer = -1)

        ' Unlike the other init routines, this one fills every field from its arguments. The
        ' defaults give an empty message and -1 for image, floor, frame and axis.
        ReDim Preserve listInfo(index)

        listInfo(index).message = message
        listInfo(index).imgIndex = imgIndex
        listInfo(index).floor = floor
        listInfo(index).frame = frame
        listInfo(index).axis = axis

    End Sub

    Sub initPrint()
        ' Page numbering starts at 1 and the scale at 100; all print item flags start False.
        ReDim print.prnItem(maxPrnItem)
        print.pageNum = 1
        print.scale = 100

    End Sub

    ' データ入力系の操作関数---------------------------------------------------------
    ' 文字列を数値に変換
    Function strToDbl(ByVal buf As String) As Double
        ' Val reads the leading numeric part and stops at the first character it cannot use, so
        ' "12.5kN" gives 12.5 and "abc" gives 0. Blank or all-space input skips Val and returns 0.
        Dim num As Double = 0.0
        buf = Trim(buf)
        If buf <> "" Then
            Try
                ' Any exception Val raises, such as an overflow, is caught and turned into 0.
                num = Val(buf)
            Catch
                num = 0.0
            End Try
        End If
        strToDbl = num
    End Function

    ' 数値を文字列に変換
    Function dblToStr(ByVal f As Double, Optional ByVal nOpt As Integer = 0) As String
        Dim buf As String = ""
        Dim nf As Integer

        ' Modes 1 and 3 give a whole number, or "" when f is within ±0.001.
        If nOpt = 1 Or nOpt = 3 Then
            If f > 0.001 Or f < (-0.001) Then
                If nOpt = 1 Then
                    ' CInt rounds halves to the even neighbour, so 2.5 gives "2" and 3.5 gives
                    ' "4".
                    buf = CInt(f)
                Else
                    ' Truncate drops the fraction toward zero, so -2.7 gives "-2".
                    buf = Math.Truncate(f)
                End If
            End If
        Else
            If f > 0.001 Or f < (-0.001) Then
                ' Assigning to an Integer rounds f × 1000, so the thousandths decide how many
                ' decimals are shown. For 1.25, nf = 1250; 1250 mod 100 = 50 but 1250 mod 10 = 0,
                ' so the two-decimal format gives "1.25". For 2.5, nf = 2500 and the one-decimal
                ' format gives "2.5". Values beyond about ±2,147,483 overflow this Integer.
                nf = 1000 * f
                If nf Mod 1000 = 0 Then
                    buf = Format(f, "##########0")
                ElseIf nf Mod 100 = 0 Then
                    buf = Format(f, "##########0.0")
                ElseIf nf Mod 10 = 0 Then
                    buf = Format(f, "##########0.00")
                Else
                    buf = Format(f, "##########0.000")
                End If
            Else
                ' A near-zero value becomes "0" only in mode 2; modes 0 and others return "".
                If nOpt = 2 Then buf = "0"
            End If
        End If

        dblToStr = buf
    End Function

    ' 文字列を整数に変換する
    Function strToInt(ByVal buf As String) As Integer
        ' Same parsing as strToDbl, followed by CInt: "7.5" gives 8 and "6.5" gives 6 (halves
        ' round to even). CInt runs outside the Try, so a value beyond Integer range raises to the
        ' caller.
        Dim num As Double = 0.0
        buf = Trim(buf)
        If buf <> "" Then
            Try
                num = Val(buf)
            Catch
                num = 0.0
            End Try
        End If
        strToInt = CInt(num)
    End Function

    ' メッセージボックス--------------  -------------------------------------
    ' エラーの場合は実行中止
    Sub showError(ByVal msg As String)
        ' Only shows the dialog and returns. Callers must end their own work after calling it.
        MsgBox(msg, MsgBoxStyle.Critical, "エラー")
    End Sub

    ' インフォメーションの場合は処理を継続
    Sub showInformation(ByVal msg As String)
        MsgBox(msg, MsgBoxStyle.Information, "情報")
    End Sub

    ' 確認メッセージをだす
    Function showConfirm(ByVal msg As String, Optional ByVal flag As Integer = 0) As Integer
        Dim res As Integer

        ' MsgBox returns 6 for Yes and 7 for No. Flag 0 gives a Yes/No box that maps to 1 or 0.
        ' Any other flag adds Cancel, and anything other than Yes or No then maps to -1.
        If flag = 0 Then
            res = MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "確認")
            If res = 6 Then
                showConfirm = 1
            Else
                showConfirm = 0
            End If
        Else
            res = MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "確認")
            If res = 6 Then
                showConfirm = 1
            ElseIf res = 7 Then
                showConfirm = 0
            Else
                showConfirm = -1
            End If
        End If

    End Function

    ' 符号から番号を求める
    Function findBeamName(ByVal target As String) As Integer
        Dim i As Integer

        ' Linear search from index 1 for the first live entry whose name matches exactly. With
        ' duplicate names the lowest index wins, and 0 means no match. listBeam must already be
        ' allocated, because Count on a Nothing array raises.
        findBeamName = 0
        For i = 1 To listBeam.Count - 1
            If listBeam(i).used >= 0 AndAlso listBeam(i).name = target Then
                findBeamName = i
                Exit For
            End If
        Next i

    End Function

    Function findWallName(ByVal target As String) As Integer
        Dim i As Integer

        ' Same search as findBeamName, run over listWall.
        findWallName = 0
        For i = 1 To listWall.Count - 1
            If listWall(i).used >= 0 AndAlso listWall(i).name = target Then
                findWallName = i
                Exit For
            End If
        Next i

    End Function

    Function findLoadName(ByVal target As String) As Integer
        Dim i As Integer

        ' Same search as findBeamName, run over listLoad.
        findLoadName = 0
        For i = 1 To listLoad.Count - 1
            If listLoad(i).used >= 0 AndAlso listLoad(i).name = target Then
                findLoadName = i
                Exit For
            End If
        Next i

    End Function

    Function findSubBeamName(ByVal target As String) As Integer
        Dim i As Integer

        ' Same search as findBeamName, run over listSubBeam.
        findSubBeamName = 0
        For i = 1 To listSubBeam.Count - 1
            If listSubBeam(i).used >= 0 AndAlso listSubBeam(i).name = target Then
                findSubBeamName = i
                Exit For
            End If
        Next i

    End Function

    Function findSlabName(ByVal target As String) As Integer
        Dim i As Integer

        ' Same search as findBeamName, run over listSlab.
        findSlabName = 0
        For i = 1 To listSlab.Count - 1
            If listSlab(i).used >= 0 AndAlso listSlab(i).name = target Then
                findSlabName = i
                Exit For
            End If
        Next i

    End Function

    Function findSlabSetName(ByVal target As String) As Integer
        Dim i As Integer

        ' Same search as findBeamName, run over listSlabSet.
        findSlabSetName = 0
        For i = 1 To listSlabSet.Count - 1
            If listSlabSet(i).used >= 0 AndAlso listSlabSet(i).name = target Then
                findSlabSetName = i
                Exit For
            End If
        Next i

    End Function

    Function findUserLoadName(ByVal target As String) As Integer
        Dim i As Integer

        ' Same search as findBeamName, run over listUserLoad.
        findUserLoadName = 0
        For i = 1 To listUserLoad.Count - 1
            If listUserLoad(i).used >= 0 AndAlso listUserLoad(i).name = target Then
                findUserLoadName = i
                Exit For
            End If
        Next i

    End Function

    ' 符号順にならべかえる
    Function sortBeamName() As String()
        ' Returns the sorted names of entries from index 1 with used of 0 or more, none when all
        ' are removed. Returns Nothing when the list holds only index 0.
        Dim buf As String() = {}
        Dim num As Integer = 0
        Dim i As Integer

        If listBeam.Count > 1 Then
            For i = 1 To listBeam.Count - 1
                If listBeam(i).used >= 0 Then
                    ReDim Preserve buf(num)
                    buf(num) = listBeam(i).name
                    num += 1
                End If
            Next i
            ' Array.Sort orders strings with the current culture's comparison.
            Array.Sort(buf)
            sortBeamName = buf
        Else
            sortBeamName = Nothing
        End If
    End Function

    Function sortWallName() As String()
        Dim buf As String() = {}
        Dim num As Integer = 0
        Dim i As Integer

        ' Same rules as sortBeamName: Nothing when only index 0 exists, and an empty array when
        ' every later entry is removed.
        If listWall.Count > 1 Then
            For i = 1 To listWall.Count - 1
                If listWall(i).used >= 0 Then
                    ReDim Preserve buf(num)
                    buf(num) = listWall(i).name
                    num += 1
                End If
            Next i
            Array.Sort(buf)
            sortWallName = buf
        Else
            sortWallName = Nothing
        End If
    End Function

    Function sortSubBeamName() As String()
        Dim buf As String() = {}
        Dim num As Integer = 0
        Dim i As Integer

        ' Same collection and sort as sortBeamName, over listSubBeam.
        If listSubBeam.Count > 1 Then
            For i = 1 To listSubBeam.Count - 1
                If listSubBeam(i).used >= 0 Then
                    ReDim Preserve buf(num)
                    buf(num) = listSubBeam(i).name
                    num += 1
                End If
            Next i
            Array.Sort(buf)
            sortSubBeamName = buf
        Else
            sortSubBeamName = Nothing
        End If
    End Function

    Function sortSlabName() As String()
        Dim buf As String() = {}
        Dim num As Integer = 0
        Dim i As Integer

        ' Same collection and sort as sortBeamName, over listSlab.
        If listSlab.Count > 1 Then
            For i = 1 To listSlab.Count - 1
                If listSlab(i).used >= 0 Then
                    ReDim Preserve buf(num)
                    buf(num) = listSlab(i).name
                    num += 1
                End If
            Next i
            Array.Sort(buf)
            sortSlabName = buf
        Else
            sortSlabName = Nothing
        End If
    End Function

    Function sortSlabSetName() As String()
        Dim buf As String() = {}
        Dim num As Integer = 0
        Dim i As Integer

        ' Same collection and sort as sortBeamName, over listSlabSet.
        If listSlabSet.Count > 1 Then
            For i = 1 To listSlabSet.Count - 1
                If listSlabSet(i).used >= 0 Then
                    ReDim Preserve buf(num)
                    buf(num) = listSlabSet(i).name
                    num += 1
                End If
            Next i
            Array.Sort(buf)
            sortSlabSetName = buf
        Else
            sortSlabSetName = Nothing
        End If
    End Function

    Function sortUserLoadName() As String()
        Dim buf As String() = {}
        Dim num As Integer = 0
        Dim i As Integer

        ' Same collection and sort as sortBeamName, over listUserLoad.
        If listUserLoad.Count > 1 Then
            For i = 1 To listUserLoad.Count - 1
                If listUserLoad(i).used >= 0 Then
                    ReDim Preserve buf(num)
                    buf(num) = listUserLoad(i).name
                    num += 1
                End If
            Next i
            Array.Sort(buf)
            sortUserLoadName = buf
        Else
            sortUserLoadName = Nothing
        End If
    End Function

    ' リストの未使用数を調査する
    Function sumBeamList() As Integer
        Dim i As Integer
        Dim num As Integer = 0

        ' Counts live entries from index 1. The placeholder at index 0 never counts, so a list
        ' holding only index 0 gives 0.
        For i = 1 To listBeam.Count - 1
            If listBeam(i).used >= 0 Then
                num += 1
            End If
        Next i
        sumBeamList = num
    End Function

    Function sumSlabSetList() As Integer
        Dim i As Integer
        Dim num As Integer = 0

        ' Same count as sumBeamList, over listSlabSet.
        For i = 1 To listSlabSet.Count - 1
            If listSlabSet(i).used >= 0 Then
                num += 1
            End If
        Next i
        sumSlabSetList = num
    End Function

    Function sumWallList() As Integer
        Dim i As Integer
        Dim num As Integer = 0

        ' Same count as sumBeamList, over listWall.
        For i = 1 To listWall.Count - 1
            If listWall(i).used >= 0 Then
                num += 1
            End If
        Next i
        sumWallList = num
    End Function

    Function sumSlabList() As Integer
        Dim i As Integer
        Dim num As Integer = 0

        ' Same count as sumBeamList, over listSlab.
        For i = 1 To listSlab.Count - 1
            If listSlab(i).used >= 0 Then
                num += 1
            End If
        Next i
        sumSlabList = num
    End Function

    Function sumSubBeamList() As Integer
        Dim i As Integer
        Dim num As Integer = 0

        ' Same count as sumBeamList, over listSubBeam.
        For i = 1 To listSubBeam.Count - 1
            If listSubBeam(i).used >= 0 Then
                num += 1
            End If
        Next i
        sumSubBeamList = num
    End Function

    Function sumUserLoadList() As Integer
        Dim i As Integer
        Dim num As Integer = 0

        ' Same count as sumBeamList, over listUserLoad.
        For i = 1 To listUserLoad.Count - 1
            If listUserLoad(i).used >= 0 Then
                num += 1
            End If
        Next i
        sumUserLoadList = num
    End Function

    ''' <summary>
    ''' References to each entry of {大梁, 壁, 床荷重, スラブ, 小梁, 床組, 追加荷重}: from the placements
    ''' in listFloor, slabs and sub-beams from the slab sets kept (used >= 0), loads from the slabs kept.
    ''' </summary>
    Function listRefCount() As Integer()()
        ' Each counter array matches its list's length, so every index stored in a plan or
        ' slab-set slot must be within that list. A larger index makes the increment raise
        ' IndexOutOfRangeException.
        Dim refBeam(listBeam.Count - 1) As Integer
        Dim refWall(listWall.Count - 1) As Integer
        Dim refLoad(listLoad.Count - 1) As Integer
        Dim refSlab(listSlab.Count - 1) As Integer
        Dim refSubBeam(listSubBeam.Count - 1) As Integer
        Dim refSlabSet(listSlabSet.Count - 1) As Integer
        Dim refUserLoad(listUserLoad.Count - 1) As Integer
        Dim v As Integer

        For k As Integer = 0 To listFloor.Count - 1
            ' Every grid point from 0 to maxAxis is scanned, not just those inside xnum and ynum,
            ' so empty points add to the index 0 counters.
            For i As Integer = 0 To maxAxis
                For j As Integer = 0 To maxAxis
                    For Each v In {0, 2, 11, 12, 13, 14}
                        refBeam(listFloor(k).dati(i, j, v)) += 1
                    Next
                    refWall(listFloor(k).dati(i, j, 4)) += 1
                    refWall(listFloor(k).dati(i, j, 5)) += 1
                    For Each v In {6, 15, 16, 17, 18}
                        refSlabSet(listFloor(k).dati(i, j, v)) += 1
                    Next
                    refUserLoad(listFloor(k).dati(i, j, 9)) += 1
                    refUserLoad(listFloor(k).dati(i, j, 10)) += 1
                Next
            Next
        Next
        For i As Integer = 1 To listSlabSet.Count - 1
            If listSlabSet(i).used >= 0 Then
                ' Slab-set slots 4–6 point into listSlab and slots 7–8 into listSubBeam; removed
                ' slab sets are skipped.
                For v = 4 To 6
                    refSlab(listSlabSet(i).dati(v)) += 1
                Next
                refSubBeam(listSlabSet(i).dati(7)) += 1
                refSubBeam(listSlabSet(i).dati(8)) += 1
            End If
        Next
        For i As Integer = 1 To listSlab.Count - 1
            If listSlab(i).used >= 0 Then refLoad(listSlab(i).loadIndex) += 1
        Next
        ' The result order is beams, walls, loads, slabs, sub-beams, slab sets, user loads, so
        ' element 0 is the beam counts and element 6 the user-load counts.
        Return {refBeam, refWall, refLoad, refSlab, refSubBeam, refSlabSet, refUserLoad}
    End Function

    ' 平面計画を作成する
    Function makeFrameData(ByVal target As Integer, ByRef frame(,,) As Integer) As Integer
        Dim i, ix As Integer
        Dim k As Integer

        ' frame must be at least (maxAxis, maxFloor, numFrameData). It is fully zeroed first, so
        ' spans and floors not filled below read as empty.
        For i = 0 To maxAxis
            For ix = 0 To maxFloor
                For k = 0 To numFrameData
                    frame(i, ix, k) = 0
                Next k
            Next ix
        Next i

        ' A target below ynum selects the line at second plan index target and walks its spans
        ' along the first index. For example, with ynum 3 and xnum 5, target 1 reads dati(0..3, 1,
        ' …) on each floor and returns 4.
        If target < shape.ynum Then
            ix = target
            For i = 0 To shape.xnum - 2
                For k = 0 To shape.znum - 1
                    ' A span is copied only when its beam slot is positive. Slot 3 is then read
                    ' from listBeam at that index, so the beam index must exist in listBeam.
                    If listFloor(k).dati(i, ix, 0) > 0 Then
                        frame(i, k, 0) = listFloor(k).dati(i, ix, 0)
                        frame(i, k, 1) = listFloor(k).dati(i, ix, 1)
                        frame(i, k, 2) = listFloor(k).dati(i, ix, 4)
                        frame(i, k, 3) = listBeam(frame(i, k, 0)).dati(1)
                    End If
                Next k
            Next i

            ' Slots 4 and 6 are set only on the first span and slots 5 and 7 only on the last
            ' span. Their values come from plan slots past the span data: 11 and 19 for the
            ' first span, 12 and 20 for the last.
            For k = 0 To shape.znum - 1
                If listFloor(k).dati(0, ix, 11) > 0 Then
                    frame(0, k, 4) = listFloor(k).dati(0, ix, 11)
                    frame(0, k, 6) = listFloor(k).dati(0, ix, 19)
                End If

                If listFloor(k).dati(shape.xnum - 1, ix, 12) > 0 Then
                    frame(shape.xnum - 1, k, 5) = listFloor(k).dati(shape.xnum - 1, ix, 12)
                    frame(shape.xnum - 1, k, 7) = listFloor(k).dati(shape.xnum - 1, ix, 20)
                End If
            Next k
            ' Returns the number of spans on the line, which is one less than the number of axes
            ' crossed.
            makeFrameData = shape.xnum - 1

        Else

            ' X lines read the plan with the two axis indices swapped. They use slots 2, 3 and 5
            ' instead of 0, 1 and 4, and 13, 14, 21 and 22 at the ends.
            ix = target - shape.ynum

            ' 梁情報を入力
            For i = 0 To shape.ynum - 2
                For k = 0 To shape.znum - 1
                    If listFloor(k).dati(ix, i, 2) > 0 Then
                        frame(i, k, 0) = listFloor(k).dati(ix, i, 2)
                        frame(i, k, 1) = listFloor(k).dati(ix, i, 3)
                        frame(i, k, 2) = listFloor(k).dati(ix, i, 5)
                        frame(i, k, 3) = listBeam(frame(i, k, 0)).dati(1)
                    End If
                Next k
            Next i

            For k = 0 To shape.znum - 1
                If listFloor(k).dati(ix, 0, 13) > 0 Then
                    frame(0, k, 4) = listFloor(k).dati(ix, 0, 13)
                    frame(0, k, 6) = listFloor(k).dati(ix, 0, 21)
                End If

                If listFloor(k).dati(ix, shape.ynum - 1, 14) > 0 Then
                    frame(shape.ynum - 1, k, 5) = listFloor(k).dati(ix, shape.ynum - 1, 14)
                    frame(shape.ynum - 1, k, 7) = listFloor(k).dati(ix, shape.ynum - 1, 22)
                End If
            Next k
            ' The span count for an X line is ynum - 1.
            makeFrameData = shape.ynum - 1

        End If

    End Function

    ' １つのゾーンの位置と情報を取得
    Function getOneZone(ByVal target As Integer, ByVal floor As Integer, ByVal n As Integer) As Integer()
        ' Zone n, counted from 1, sits in zoneInfo slots numZoneData*(n-1)+1 to numZoneData*n,
        ' and slot 0 holds the zone count. zone(0) adds the widths of zones 1 to n - 1, the
        ' start of zone n as in getAllZone: with posFrame 100 and widths 30 and 40, n = 2 gives
        ' 130.
        Dim zone(numZoneData) As Integer
        Dim pos As Integer
        Dim i As Integer

        For i = 1 To numZoneData
            zone(i) = zoneInfo(target, floor, numZoneData * (n - 1) + i)
        Next i

        pos = posFrame(target, 0)
        ' n must be at least 1. The loop runs n - 1 times, so zone 1 starts exactly at
        ' posFrame(target, 0).
        For i = 0 To n - 2
            pos += zoneInfo(target, floor, numZoneData * i + 1)
        Next

        zone(0) = pos
        getOneZone = zone
    End Function

    ' 立面の全てのゾーンを取得
    Function getAllZone(ByVal target As Integer, ByVal floor As Integer, ByRef zone(,) As Integer) As Integer
        Dim pos As Integer
        Dim i As Integer
        Dim j As Integer
        Dim num As Integer

        ' Slot 0 holds the zone count. zone is reallocated to (num + 1, numZoneData): rows 1 to
        ' num hold the zones, and row 0 and row num + 1 stay zero.
        num = zoneInfo(target, floor, 0)
        ReDim zone(num + 1, numZoneData)
        pos = posFrame(target, 0)

        For i = 1 To num
            For j = 1 To numZoneData
                zone(i, j) = zoneInfo(target, floor, numZoneData * (i - 1) + j)
            Next
            ' Column 0 gets the running start: with posFrame 0 and widths 50, 20 and 10, the
            ' starts are 0, 50 and 70.
            zone(i, 0) = pos
            pos = pos + zone(i, 1)
        Next

        getAllZone = num
    End Function

    ' 図面中の位置情報から階の軸番号を取得
    Function getAxisNum(ByVal target As Integer, ByVal pos As Integer) As Integer
        Dim i As Integer
        Dim xEnd As Integer = 0
        Dim yEnd As Integer = 0
        Dim span As Integer = 0

        ' Starting the running end at -1 makes each span end one unit before the next axis. With
        ' xlen 300 and 400, pos 0–298 gives span 0 and 299–698 gives span 1. A larger pos stays at
        ' the last span because the loop ends without breaking, and with fewer than two axes the
        ' result is 0.
        If target < shape.ynum Then
            xEnd = -1
            For i = 0 To shape.xnum - 2
                span = i
                xEnd = xEnd + shape.xlen(i)
                If xEnd > pos Then Exit For
            Next i
        Else
            yEnd = -1
            For i = 0 To shape.ynum - 2
                span = i
                yEnd = yEnd + shape.ylen(i)
                If yEnd > pos Then
                    Exit For
                End If
            Next
        End If

        getAxisNum = span
    End Function

    ' 平面計画データをコピーする
    Function getPlanData(ByVal numz As Integer) As Integer(,,)
        ' Returns a new array, so edits to it leave listFloor(numz) alone. Only grid indices 0 to
        ' maxSpan are copied, so index maxAxis on both grid axes stays zero in the copy.
        Dim temp(maxAxis, maxAxis, numPlanData) As Integer
        Dim i, j, k As Integer

        For i = 0 To maxSpan
            For j = 0 To maxSpan
                For k = 0 To numPlanData
                    temp(i, j, k) = listFloor(numz).dati(i, j, k)
                Next k
            Next j
        Next i

        getPlanData = temp

    End Function

    ' 変な名前の判定
    Function invalidName(ByVal s As String) As Boolean
        Dim res As Boolean
        Dim pos As Integer

        ' A name containing % is rejected, and the error box is shown here, so callers only need
        ' to test the result.
        pos = s.IndexOf("%")
        If pos <> -1 Then
            res = True
            showError("名称に % を含めることはできません")
        Else
            res = False
        End If
        Return res
    End Function


    Function placeName(ByVal floor As Integer, Optional ByVal frame As Integer = -1, Optional ByVal axis As Integer = -1) As String
        Dim buf As String

        ' Example: zname "2", frame 0 with yname "Y1", and axis 2 with xname "X3" give " ( 2階 Y1通り
        ' X3軸 )". Frames from ynum upward take the X name at frame - ynum and pair it with a Y
        ' name for the axis. axis is ignored when frame is -1.
        buf = shape.zname(floor) + "階"
        If frame <> -1 Then
            If frame < shape.ynum Then
                buf = buf + " " + shape.yname(frame)
            Else
                buf = buf + " " + shape.xname(frame - shape.ynum)
            End If
            buf = buf + "通り"

            If axis <> -1 Then
                If frame < shape.ynum Then
                    buf = buf + " " + shape.xname(axis)
                Else
                    buf = buf + " " + shape.yname(axis)
                End If
                buf = buf + "軸"
            End If
        End If

        buf = " ( " + buf + " )"
        placeName = buf
    End Function

    ' 単位小壁の入力情報
    Function infoWallPlan(ByVal len As Integer, ByVal index As Integer, ByRef pos(,) As Integer) As Integer
        ' Writes the start and end of each wall segment along a length len into pos(k, 0) and
        ' pos(k, 1), based on listWall(index).dati slots 0–8, and returns the segment count. pos
        ' needs at least three rows, and rows not used are cleared to 0.
        Dim num As Integer
        Dim temp As Integer
        Dim dat(8) As Integer
        Dim i As Integer

        num = 0
        For i = 0 To 2
            pos(i, 0) = 0
            pos(i, 1) = 0
        Next

        For i = 0 To 8
            dat(i) = listWall(index).dati(i)
        Next i

        ' If a segment should start the wall but dat(1) is longer than the wall itself, only (0,
        ' dat(1)) is returned.
        If dat(0) > 0 And dat(1) > len Then
            pos(num, 0) = 0
            pos(num, 1) = dat(1)
            infoWallPlan = 1
            Exit Function
        End If

        If dat(0) = 0 Then
            pos(num, 0) = 0
            pos(num, 1) = len
            num += 1
        ElseIf dat(0) = 1 Then
            If dat(1) > 0 Then
                pos(num, 0) = 0
                pos(num, 1) = dat(1)
                num += 1
            End If

            temp = dat(1) + dat(3)
            If temp < len Then
                pos(num, 0) = temp
                pos(num, 1) = len
                num += 1
            End If
        ElseIf dat(0) = 2 Then
            If dat(1) > 0 Then
                pos(num, 0) = 0
                pos(num, 1) = dat(1)
                num += 1
            End If

            temp = dat(1) + dat(3) + dat(5) + dat(7)
            If temp < len Then
                pos(num, 0) = temp
                pos(num, 1) = len
                num += 1
            End If

            pos(num, 0) = dat(1) + dat(3)
            pos(num, 1) = dat(1) + dat(3) + dat(5)
            num += 1

        Else
            ' Any other non-zero type gives a segment dat(1) long at the start and one dat(2) long
            ' at the end.
            If dat(1) > 0 Then
                pos(num, 0) = 0
                pos(num, 1) = dat(1)
                num += 1
            End If
            If dat(2) > 0 And dat(2) < len Then
                pos(num, 0) = len - dat(2)
                pos(num, 1) = len
                num += 1
            End If
        End If

        infoWallPlan = num
    End Function

    ' 図面上の小壁
    Function infoWallFrame(ByVal index As Integer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal h As Integer, ByVal lenUnit As Single, ByRef pos(,) As Integer) As Integer
        ' Converts listWall(index) sizes to drawing units by dividing by lenUnit and rounding.
        ' Each rectangle goes into pos(k, 0..3), with columns 0 and 2 as x and columns 1 and 3 as
        ' y, and column 1 is column 3 minus a height. Returns 0, 1 or 2 rectangles; for example,
        ' lenUnit 10, x1 100 and dati(1) 500 give a left edge of 150.
        Dim num As Integer = 0
        Dim buf As Integer
        Dim i, j As Integer

        For i = 0 To 1
            For j = 0 To 3
                pos(i, j) = 0
            Next j
        Next

        Select Case listWall(index).dati(0)
            Case 1, 2
                num += 1
                pos(0, 0) = x1 + CInt(listWall(index).dati(1) / lenUnit)
                pos(0, 2) = pos(0, 0) + CInt(listWall(index).dati(3) / lenUnit)

                pos(0, 3) = y2 - CInt(listWall(index).dati(2) / lenUnit)
                pos(0, 1) = pos(0, 3) - CInt(listWall(index).dati(4) / lenUnit)

                If listWall(index).dati(0) = 2 Then
                    num += 1
                    pos(1, 0) = x1 + CInt((listWall(index).dati(1) + listWall(index).dati(3) + listWall(index).dati(5)) / lenUnit)
                    pos(1, 2) = pos(1, 0) + CInt(listWall(index).dati(7) / lenUnit)
                    pos(1, 3) = y2 - CInt(listWall(index).dati(6) / lenUnit)
                    pos(1, 1) = pos(1, 3) - CInt(listWall(index).dati(8) / lenUnit)

                End If

            Case 3
                ' Type 3 measures its top edge down from y1 + h rather than up from y2.
                buf = y1 + h
                num += 1
                pos(0, 0) = x1 + CInt(listWall(index).dati(1) / lenUnit)
                pos(0, 2) = x2 - CInt(listWall(index).dati(2) / lenUnit)
                pos(0, 1) = buf + CInt(listWall(index).dati(4) / lenUnit)
                pos(0, 3) = y2 - CInt(listWall(index).dati(3) / lenUnit)

        End Select

        infoWallFrame = num
    End Function

    ' スラブ計画情報
    Sub infoSlabPlan(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal index As Integer, ByVal lenUnit As Single, ByRef slab(,) As Integer, ByRef beam(,) As Integer, ByRef ns As Integer, ByRef nb As Integer)
        Dim xb As Integer
        Dim yb As Integer

        ' Splits the rectangle (x1, y1)–(x2, y2) by slab-set type dati(9). Rows are filled from
        ' index 1, so ns and nb end as counts and row 0 is never written; slab needs rows up to 3
        ' and beam up to 2. Column 4 carries slab indices from dati(4–6) and sub-beam indices from
        ' dati(7–8).
        ns = 0
        nb = 0
        Select Case listSlabSet(index).dati(9)
            Case 0
            Case 1
                ns += 1
                slab(ns, 0) = x1
                slab(ns, 1) = y1
                slab(ns, 2) = x2
                slab(ns, 3) = y2
                slab(ns, 4) = listSlabSet(index).dati(4)
            ' Types 2–4 draw a sub-beam across the full width at height yb. Negative types also
            ' reach this case, because 0 and 1 are tested first, and follow the type 4 layout.
            Case Is < 5
                nb += 1
                beam(nb, 0) = x1
                beam(nb, 2) = x2

                ' dati(0) = 1 centres the sub-beam: y1 100 and y2 300 give 200. Otherwise yb is
                ' measured up from y2: y2 300, dati(2) 500 and lenUnit 5 give 200.
                If listSlabSet(index).dati(0) = 1 Then
                    yb = (y1 + y2) \ 2
                Else
                    yb = y2 - CInt(listSlabSet(index).dati(2) / lenUnit)
                End If

                beam(nb, 1) = yb
                beam(nb, 3) = yb
                beam(nb, 4) = listSlabSet(index).dati(7)

                If listSlabSet(index).dati(9) = 2 Then
                    ns += 1
                    slab(ns, 0) = x1
                    slab(ns, 1) = yb
                    slab(ns, 2) = x2
                    slab(ns, 3) = y2
                    slab(ns, 4) = listSlabSet(index).dati(4)
                    ns += 1
                    slab(ns, 0) = x1
                    slab(ns, 1) = y1
                    slab(ns, 2) = x2
                    slab(ns, 3) = yb
                    slab(ns, 4) = listSlabSet(index).dati(5)

                ElseIf listSlabSet(index).dati(9) = 3 Then

                    ' Type 3 adds a second sub-beam at xb from yb to y2, which splits the y2 side
                    ' into two slabs and leaves one slab on the y1 side.
                    nb += 1
                    xb = x1 + CInt(listSlabSet(index).dati(3) / lenUnit)
                    beam(nb, 0) = xb
                    beam(nb, 1) = y2
                    beam(nb, 2) = xb
                    beam(nb, 3) = yb
                    beam(nb, 4) = listSlabSet(index).dati(8)

                    ns += 1
                    slab(ns, 0) = x1
                    slab(ns, 1) = yb
                    slab(ns, 2) = xb
                    slab(ns, 3) = y2
                    slab(ns, 4) = listSlabSet(index).dati(4)
                    ns += 1
                    slab(ns, 0) = xb
                    slab(ns, 1) = yb
                    slab(ns, 2) = x2
                    slab(ns, 3) = y2
                    slab(ns, 4) = listSlabSet(index).dati(5)
                    ns += 1
                    slab(ns, 0) = x1
                    slab(ns, 1) = y1
                    slab(ns, 2) = x2
                    slab(ns, 3) = yb
                    slab(ns, 4) = listSlabSet(index).dati(6)

                Else
                    ' Type 4 mirrors type 3: the second sub-beam runs from yb to y1, so the y1
                    ' side is split instead.
                    nb += 1
                    xb = x1 + CInt(listSlabSet(index).dati(3) / lenUnit)
                    beam(nb, 0) = xb
                    beam(nb, 1) = yb
                    beam(nb, 2) = xb
                    beam(nb, 3) = y1
                    beam(nb, 4) = listSlabSet(index).dati(8)

                    ns += 1
                    slab(ns, 0) = x1
                    slab(ns, 1) = yb
                    slab(ns, 2) = x2
                    slab(ns, 3) = y2
                    slab(ns, 4) = listSlabSet(index).dati(4)
                    ns += 1
                    slab(ns, 0) = x1
                    slab(ns, 1) = y1
                    slab(ns, 2) = xb
                    slab(ns, 3) = yb
                    slab(ns, 4) = listSlabSet(index).dati(5)
                    ns += 1
                    slab(ns, 0) = xb
                    slab(ns, 1) = y1
                    slab(ns, 2) = x2
                    slab(ns, 3) = yb
                    slab(ns, 4) = listSlabSet(index).dati(6)
                End If
            Case Else
                ' Types 5 and up draw a sub-beam across the full height at xb; dati(0) = 3 centres
                ' it, otherwise it is offset dati(2) from x1.
                nb += 1
                beam(nb, 1) = y2
                beam(nb, 3) = y1

                If listSlabSet(index).dati(0) = 3 Then
                    xb = (x1 + x2) \ 2
                Else
                    xb = x1 + CInt(listSlabSet(index).dati(2) / lenUnit)
                End If
                beam(nb, 0) = xb
                beam(nb, 2) = xb
                beam(nb, 4) = listSlabSet(index).dati(7)

                If listSlabSet(index).dati(9) = 5 Then
                    ns += 1
                    slab(ns, 0) = x1
                    slab(ns, 1) = y1
                    slab(ns, 2) = xb
                    slab(ns, 3) = y2
                    slab(ns, 4) = listSlabSet(index).dati(4)

                    ns += 1
                    slab(ns, 0) = xb
                    slab(ns, 1) = y1
                    slab(ns, 2) = x2
                    slab(ns, 3) = y2
                    slab(ns, 4) = listSlabSet(index).dati(5)

                ElseIf listSlabSet(index).dati(9) = 6 Then
                    ' Type 6 adds a second sub-beam from x1 to xb at yb, splitting the x1 side
                    ' into two slabs.
                    nb += 1
                    yb = y2 - CInt(listSlabSet(index).dati(3) / lenUnit)
                    beam(nb, 0) = x1
                    beam(nb, 1) = yb
                    beam(nb, 2) = xb
                    beam(nb, 3) = yb
                    beam(nb, 4) = listSlabSet(index).dati(8)
                    ns += 1
                    slab(ns, 0) = x1
                    slab(ns, 1) = yb
                    slab(ns, 2) = xb
                    slab(ns, 3) = y2
                    slab(ns, 4) = listSlabSet(index).dati(4)
                    ns += 1
                    slab(ns, 0) = x1
                    slab(ns, 1) = y1
                    slab(ns, 2) = xb
                    slab(ns, 3) = yb
                    slab(ns, 4) = listSlabSet(index).dati(5)
                    ns += 1
                    slab(ns, 0) = xb
                    slab(ns, 1) = y1
                    slab(ns, 2) = x2
                    slab(ns, 3) = y2
                    slab(ns, 4) = listSlabSet(index).dati(6)
                Else
                    ' Types above 6 put the second sub-beam from xb to x2 at yb, splitting the x2
                    ' side instead.
                    nb += 1
                    yb = y2 - CInt(listSlabSet(index).dati(3) / lenUnit)
                    beam(nb, 0) = xb
                    beam(nb, 1) = yb
                    beam(nb, 2) = x2
                    beam(nb, 3) = yb
                    beam(nb, 4) = listSlabSet(index).dati(8)
                    ns += 1
                    slab(ns, 0) = x1
                    slab(ns, 1) = y1
                    slab(ns, 2) = xb
                    slab(ns, 3) = y2
                    slab(ns, 4) = listSlabSet(index).dati(4)
                    ns += 1
                    slab(ns, 0) = xb
                    slab(ns, 1) = yb
                    slab(ns, 2) = x2
                    slab(ns, 3) = y2
                    slab(ns, 4) = listSlabSet(index).dati(5)
                    ns += 1
                    slab(ns, 0) = xb
                    slab(ns, 1) = y1
                    slab(ns, 2) = x2
                    slab(ns, 3) = yb
                    slab(ns, 4) = listSlabSet(index).dati(6)

                End If
        End Select
    End Sub

    ' 矩形スラブの識別
    Function isSlabRect(ByVal x1 As Integer, ByVal y1 As Integer, ByVal xs As Integer, ByVal ys As Integer) As Boolean
        Dim result As Boolean
        Dim ix, iy As Integer

        ' For dir 1, checks that move along the vertical edges x1 and x1 + xs stays equal to its
        ' value at row y1 for rows y1 + 1 to y1 + ys. dir 2 checks the horizontal edges y1 and y1
        ' + ys the same way, and any other dir returns True. Every index checked must stay within
        ' 0 to maxAxis.
        result = True
        If shape2.dir = 1 Then
            For iy = y1 + 1 To y1 + ys
                If shape2.move(x1, iy) <> shape2.move(x1, y1) Then result = False
                If shape2.move(x1 + xs, iy) <> shape2.move(x1 + xs, y1) Then result = False
            Next
        ElseIf shape2.dir = 2 Then
            For ix = x1 + 1 To x1 + xs
                If shape2.move(ix, y1) <> shape2.move(x1, y1) Then result = False
                If shape2.move(ix, y1 + ys) <> shape2.move(x1, y1 + ys) Then result = False
            Next
        End If

        Return result
    End Function

    ' 線分上の点を求める
    Sub posOnLine(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal a As Integer, ByRef x3 As Integer, ByRef y3 As Integer)
        Dim dx, dy As Integer
        Dim rad As Double
        Dim dia As Double

        dx = x2 - x1
        dy = y2 - y1

        ' Sets (x3, y3) a distance a from (x1, y1) toward (x2, y2). Horizontal and vertical
        ' segments are handled exactly, and a negative a steps backwards. A zero-length segment
        ' falls into the dy = 0 branch with dx 0 and moves a to the left.
        If a = 0 Then
            x3 = x1
            y3 = y1
            Exit Sub
        ElseIf dy = 0 Then
            If dx > 0 Then
                x3 = x1 + a
            Else
                x3 = x1 - a
            End If
            y3 = y1
            Exit Sub
        ElseIf dx = 0 Then
            If dy > 0 Then
                y3 = y1 + a
            Else
                y3 = y1 - a
            End If
            x3 = x1
            Exit Sub
        End If

        ' Other directions go through the angle and round each part: from (0, 0) toward (3, 4)
        ' with a = 10, cos 0.6 and sin 0.8 give (6, 8).
        rad = Math.Atan2(dy, dx)
        dia = a * Math.Cos(rad)
        x3 = x1 + CInt(dia)
        dia = a * Math.Sin(rad)
        y3 = y1 + CInt(dia)
    End Sub

    ' 線分の長さを求める
    Function lenLine(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Double
        Dim dx, dy As Integer
        Dim buf As Double

        dx = x2 - x1
        dy = y2 - y1

        If dx = 0 And dy = 0 Then
            lenLine = 0.0
        Else
            ' dx * dx is computed in Integer before widening to Double, so differences larger than
            ' 46340 overflow.
            buf = dx * dx + dy * dy
            lenLine = Math.Sqrt(buf)
        End If
    End Function

    ' 方向角とcosθ、sinθを求める
    Sub radLine(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal xy As Integer, ByRef cs As Double, ByRef sn As Double, ByRef rad As Double, Optional ByVal view As Integer = 0)
        Dim dy As Integer

        ' Defaults returned for a zero-length segment, and for xy 0 when the segment is
        ' horizontal: cs 1, sn 0, rad 0.
        cs = 1
        sn = 0
        rad = 0

        If x1 = x2 And y1 = y2 Then Exit Sub

        ' view 0 takes y1 - y2 as the rise, so a smaller y2 counts as upward; any other view
        ' reverses this.
        If view = 0 Then
            dy = y1 - y2
        Else
            dy = y2 - y1
        End If

        If xy = 0 Then
            If y1 <> y2 Then
                ' Atan keeps the angle within ±90° and ignores which way along the line the
                ' segment runs. With view 0, (0, 100)–(100, 0) gives rise 100 over run 100, so rad
                ' is π/4 and cs = sn ≈ 0.707.
                rad = Math.Atan(dy / (x2 - x1))
                cs = Math.Cos(rad)
                sn = Math.Sin(rad)
            End If
        Else
            If x1 <> x2 Then
                ' A horizontal segment divides by a zero rise, which gives ±Infinity that Atan
                ' maps to ±90°, so after the added 90° rad is 0 or π. A vertical segment skips
                ' this step and ends at π/2 with cs ≈ 0 and sn 1.
                rad = Math.Atan((x1 - x2) / dy)
            End If

            rad = rad + Math.PI / 2
            cs = Math.Cos(rad)
            sn = Math.Sin(rad)
        End If
    End Sub

    ' 入力チェックリストを作成する
    Function strInfo(ByVal msg As String, ByVal imgIndex As Integer, Optional ByVal floor As Integer = -1,
                     Optional ByVal frame As Integer = -1, Optional ByVal axis As Integer = -1) As String
        ' imgIndex 3 adds an error label and 2 a warning label; other values add none. floor -1
        ' leaves out the place text.
        Dim buf As String = ""
        Dim res As String

        If floor <> -1 Then buf = placeName(floor, frame, axis)

        res = " " + msg + buf

        If imgIndex = 3 Then
            res = " エラー ：" + res
        ElseIf imgIndex = 2 Then
            res = " 警告 ：" + res
        End If

        Return res
    End Function
#End Region

    ' 外部プログラム起動-------------------------------------------------------------
#Region "外部プログラム起動"
    ' 外部プログラムを起動する（配置計画)
    Sub runMatExe(ByVal job As Integer)
        Dim buf, path As String
        Dim ps As System.Diagnostics.Process

        ' Starts the executable found in curDir with one quoted path argument chosen by job, then
        ' blocks the calling thread until the process exits. All failures end in an error box, not
        ' an exception.
        path = curDir + "ezWallMat.exe"
        If File.Exists(path) Then
            Select Case job
                Case 1
                    buf = pathBeam
                Case 2
                    buf = pathWall
                Case 3
                    buf = pathCantiBeam
                Case Else
                    ' Without the trailing separator: "…\" is an unfinished quote to Mono's process start.
                    buf = pathWork.TrimEnd("\"c, "/"c)
            End Select

            ' Jobs below 4 must name an existing data file; the other jobs pass the folder without
            ' checking it.
            If job < 4 Then
                If Not File.Exists(buf) Then
                    showError("データファイルが見つかりません")
                    Exit Sub
                End If
            End If

            ' The quotes keep a path that contains spaces together as one argument.
            buf = """" + buf + """"

            Try
                ps = System.Diagnostics.Process.Start(path, buf)
                '終了するまで待機する
                ps.WaitForExit()
                ' The process object is released only after the wait, once the child has ended;
                ' any exception from starting it shows the launch error.
                ps.Dispose()

            Catch ex As System.Exception
                showError("プログラムの起動に失敗しました")
            End Try

        Else
            showError("実行ファイルが見つかりません")
        End If
    End Sub
#End Region

    ' 一時ファイルの作成-------------------------------------------------------------

#Region "一時ファイルの作成"
    ' 梁情報の一時ファイルの作成
    Public Function tempBeamList(ByVal path As String, Optional ByVal nCount As Integer = 0) As Integer
        Dim i As Integer

        ' nCount 0 writes the whole listBeam to path with FilePut. Any other nCount rebuilds the
        ' list first and reads it back. Returns the list length, or 0 on any failure. File number
        ' 1 is fixed, so no other file may be open on number 1 during the call.
        If nCount = 0 Then
            Try
                FileOpen(1, path, OpenMode.Binary, OpenAccess.Write)
                FilePut(1, listBeam)
                FileClose(1)
            Catch ex As Exception
                ' Closes number 1 on failure as well, so a later call can open it again.
                FileClose(1)
                Return 0
            End Try
        Else
            For i = 0 To nCount - 1
                ' Rebuilding starts at index 0, so a longer list is cut to nCount entries, and
                ' every entry gets its default inner arrays. FileGet then fills this already-sized
                ' array.
                initBeamList(i)
            Next i

            Try
                FileOpen(1, path, OpenMode.Binary, OpenAccess.Read)
                FileGet(1, listBeam)
                FileClose(1)
            Catch ex As Exception
                FileClose(1)
                Return 0
            End Try
        End If

        Return listBeam.Count()
    End Function

    ' 荷重情報の一時ファイルの作成
    Public Function tempLoadList(ByVal path As String, Optional ByVal nCount As Integer = 0) As Integer
        Dim i As Integer

        ' Same write/read pattern as tempBeamList, applied to listLoad with initLoadList defaults.
        If nCount = 0 Then
            Try
                FileOpen(1, path, OpenMode.Binary, OpenAccess.Write)
                FilePut(1, listLoad)
                FileClose(1)
            Catch ex As Exception
                FileClose(1)
                Return 0
            End Try
        Else
            For i = 0 To nCount - 1
                initLoadList(i)
            Next i

            Try
                FileOpen(1, path, OpenMode.Binary, OpenAccess.Read)
                FileGet(1, listLoad)
                FileClose(1)
            Catch ex As Exception
                FileClose(1)
                Return 0
            End Try
        End If

        Return listLoad.Count()
    End Function

    ' 床情報の一時ファイルの作成
    Public Function tempSlabList(ByVal path As String, Optional ByVal nCount As Integer = 0) As Integer
        Dim i As Integer

        ' Same write/read pattern as tempBeamList, applied to listSlab.
        If nCount = 0 Then
            Try
                FileOpen(1, path, OpenMode.Binary, OpenAccess.Write)
                FilePut(1, listSlab)
                FileClose(1)
            Catch ex As Exception
                FileClose(1)
                Return 0
            End Try
        Else
            For i = 0 To nCount - 1
                ' listSlab entries hold no arrays, so ReDim Preserve alone sizes the list to
                ' nCount before reading.
                ReDim Preserve listSlab(i)
            Next i

            Try
                FileOpen(1, path, OpenMode.Binary, OpenAccess.Read)
                FileGet(1, listSlab)
                FileClose(1)
            Catch ex As Exception
                FileClose(1)
                Return 0
            End Try
        End If

        Return listSlab.Count()
    End Function

    ' 小梁情報の一時ファイルの作成
    Public Function tempSubBeamList(ByVal path As String, Optional ByVal nCount As Integer = 0) As Integer
        Dim i As Integer

        ' Same write/read pattern as tempBeamList, applied to listSubBeam.
        If nCount = 0 Then
            Try
                FileOpen(1, path, OpenMode.Binary, OpenAccess.Write)
                FilePut(1, listSubBeam)
                FileClose(1)
            Catch ex As Exception
                FileClose(1)
                Return 0
            End Try
        Else
            For i = 0 To nCount - 1
                initSubBeamList(i)
            Next i

            Try
                FileOpen(1, path, OpenMode.Binary, OpenAccess.Read)
                FileGet(1, listSubBeam)
                FileClose(1)
            Catch ex As Exception
                FileClose(1)
                Return 0
            End Try
        End If

        Return listSubBeam.Count()
    End Function

    ' スラブセット情報の一時ファイルの作成
    Public Function tempSlabSetList(ByVal path As String, Optional ByVal nCount As Integer = 0) As Integer
        Dim i As Integer

        ' Same write/read pattern as tempBeamList, applied to listSlabSet.
        If nCount = 0 Then
            Try
                FileOpen(1, path, OpenMode.Binary, OpenAccess.Write)
                FilePut(1, listSlabSet)
                FileClose(1)
            Catch ex As Exception
                FileClose(1)
                Return 0
            End Try
        Else
            For i = 0 To nCount - 1
                initSlabSetList(i)
            Next i

            Try
                FileOpen(1, path, OpenMode.Binary, OpenAccess.Read)
                FileGet(1, listSlabSet)
                FileClose(1)
            Catch ex As Exception
                FileClose(1)
                Return 0
            End Try
        End If

        Return listSlabSet.Count()
    End Function

    ' 壁情報の一時ファイルの作成
    Public Function tempWallList(ByVal path As String, Optional ByVal nCount As Integer = 0) As Integer
        Dim i As Integer

        ' Same write/read pattern as tempBeamList, applied to listWall.
        If nCount = 0 Then
            Try
                FileOpen(1, path, OpenMode.Binary, OpenAccess.Write)
                FilePut(1, listWall)
                FileClose(1)
            Catch ex As Exception
                FileClose(1)
                Return 0
            End Try
        Else
            For i = 0 To nCount - 1
                initWallList(i)
            Next i

            Try
                FileOpen(1, path, OpenMode.Binary, OpenAccess.Read)
                FileGet(1, listWall)
                FileClose(1)
            Catch ex As Exception
                FileClose(1)
                Return 0
            End Try
        End If

        Return listWall.Count()
    End Function

    ' 階入力要素の一時ファイルの作成
    Public Function tempUserLoadList(ByVal path As String, Optional ByVal nCount As Integer = 0) As Integer
        Dim i As Integer

        ' Same write/read pattern as tempBeamList, applied to listUserLoad.
        If nCount = 0 Then
            Try
                FileOpen(1, path, OpenMode.Binary, OpenAccess.Write)
                FilePut(1, listUserLoad)
                FileClose(1)
            Catch ex As Exception
                FileClose(1)
                Return 0
            End Try
        Else
            For i = 0 To nCount - 1
                initUserLoadList(i)
            Next i

            Try
                FileOpen(1, path, OpenMode.Binary, OpenAccess.Read)
                FileGet(1, listUserLoad)
                FileClose(1)
            Catch ex As Exception
                FileClose(1)
                Return 0
            End Try
        End If

        Return listUserLoad.Count()
    End Function

#End Region

    ' 操作関数のオーバーロード-------------------------------------------------------
#Region "操作関数のオーバーロード"

    ' 引数のコントロールの中にある全てのテキストコントロールを取得
    Public Function allTextBox(ByVal target As Control) As ArrayList
        Dim result As ArrayList = New ArrayList()

        ' Depth-first walk through the control tree: each matching control is added, then any
        ' control with children is searched at once, so nested matches follow their container's
        ' place in the Controls order. TypeOf also matches classes derived from TextBox.
        For Each ctrl As Control In target.Controls
            If TypeOf ctrl Is TextBox = True Then
                result.Add(ctrl)
            End If

            If ctrl.HasChildren = True Then
                result.AddRange(allTextBox(ctrl))
            End If
        Next

        Return result
    End Function

    ' 引数のコントロールの中にある全てのコンボボックスコントロールを取得
    Public Function allComboBox(ByVal target As Control) As ArrayList
        Dim result As ArrayList = New ArrayList()

        ' Same depth-first walk as allTextBox, collecting ComboBox controls.
        For Each ctrl As Control In target.Controls
            If TypeOf ctrl Is ComboBox Then
                result.Add(ctrl)
            End If

            If ctrl.HasChildren = True Then
                result.AddRange(allComboBox(ctrl))
            End If
        Next

        Return result
    End Function

    ' 引数のコントロールの中にある全てのLinkLabelコントロールを取得
    Public Function allLinkLabel(ByVal target As Control) As ArrayList
        Dim result As ArrayList = New ArrayList()

        ' Same depth-first walk as allTextBox, collecting LinkLabel controls.
        For Each ctrl As Control In target.Controls
            If TypeOf ctrl Is LinkLabel Then
                result.Add(ctrl)
            End If

            If ctrl.HasChildren = True Then
                result.AddRange(allLinkLabel(ctrl))
            End If
        Next

        Return result
    End Function

    ' 引数のコントロールの中にある全てのListViewコントロールを取得
    Public Function allListView(ByVal target As Control) As ArrayList
        Dim result As ArrayList = New ArrayList()

        ' Same depth-first walk as allTextBox, collecting ListView controls.
        For Each ctrl As Control In target.Controls
            If TypeOf ctrl Is ListView = True Then
                result.Add(ctrl)
            End If

            If ctrl.HasChildren = True Then
                result.AddRange(allListView(ctrl))
            End If
        Next

        Return result
    End Function

#End Region

    Public Sub setDarkButton(bt As Button)
        ' Gives one button a flat, dark grey face (RGB 64, 64, 64) with white text; each button
        ' needs its own call.
        bt.FlatStyle = FlatStyle.Flat
        bt.BackColor = Color.FromArgb(64, 64, 64)
        bt.ForeColor = Color.White
    End Sub
    Public Function strVerInfo() As String
        Dim viTemp As System.Diagnostics.FileVersionInfo

        ' バージョン情報
        viTemp = System.Diagnostics.FileVersionInfo.GetVersionInfo(
            System.Windows.Forms.Application.ExecutablePath)

        Dim strVer = "Ver." & viTemp.FileMajorPart & "." & viTemp.FileMinorPart

        strVer &= "." & viTemp.FileBuildPart & "." & viTemp.FilePrivatePart
        Return strVer
    End Function
End Module
