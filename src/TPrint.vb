''' <summary>
''' Lays out a structural calculation report on a Graphics surface, one page per call, from the
''' model and result collections it reads (shape, listBeam, listWall, listResult and others).
''' setPrnContents decides which of the 26 report items print and records the first, last and
''' current item; initPrint then sets the font metrics, margins and drawing scale, and printOnePage
''' is called once per page until it returns 1. Each page function draws rows or drawings while
''' advancing the shared cur_y. When the next block would pass bottom_y, it stores its resume point
''' in startIndex and returns 0, so the next page continues from that point. Plans, elevations and
''' the foundation drawing share the scale prnUnit and the grid offsets from setAxisPos, and
''' drawFrameView and drawMomentView reuse the elevation drawing for an on-screen view.
''' </summary>
Public Class TPrint
    ''' <summary>
    ''' chry is the line height of the 8-point Mincho font on the target Graphics, and chrx is half
    ''' of it, used as one half-width character cell. Column positions, gaps, label offsets and
    ''' symbol sizes are all multiples of chrx or chry. paper_width and paper_height are the page
    ''' size passed to initPrint.
    ''' </summary>
    Private chrx, chry, paper_height, paper_width As Single
    ''' <summary>
    ''' Set to 1.5 × chry by initPrint and drawFrameView, and used as the row step by every list and
    ''' table page.
    ''' </summary>
    Private line_h As Single        '文字列行間隔
    ''' <summary>
    ''' Top-left margin in page units. initPrint sets both to 59.055, which is 15 mm × 3.937. cur_y
    ''' returns to origin_y at the start of each page and after each item finishes.
    ''' </summary>
    Private origin_x, origin_y As Single
    ''' <summary>
    ''' initPrint sets it to paper_height minus origin_y, so the bottom margin equals the top one.
    ''' Each page function compares cur_y plus the height of its next block against it.
    ''' </summary>
    Private bottom_y As Single      '印刷可能な領域の下端座標
    ''' <summary>
    ''' Every drawing helper reads it and every printed row adds line_h or chry to it. putString1
    ''' places text relative to it, so helpers called in sequence stack their output down the page.
    ''' </summary>
    Private cur_y As Single         '現在の描点座標
    Private pr_line_width As Single     '印刷用の線幅
    ''' <summary>
    ''' Multiplies millimetres into page units. For example, the 10 mm page-number margin becomes
    ''' 39.37, and 2000 mm at a 1:100 scale becomes 78.74 in setAxisPos.
    ''' </summary>
    Const mmToInch = 3.937          '1mmは3.937/100インチ
    Const fontMincho As String = "ＭＳ 明朝"    '印刷フォント
    Const fontGothic As String = "ＭＳ ゴシック"
    ''' <summary>
    ''' fontSize1 is used only for the report title in prnCaption. All other text uses fontSize2.
    ''' </summary>
    Const fontSize1 As Integer = 9
    Const fontSize2 As Integer = 8


#Region "フラット図・軸組図出力用データ"
    ''' <summary>
    ''' Cumulative grid-line offsets in page units, computed by setAxisPos from the spans divided by
    ''' prnUnit. yOrg and zOrg go negative because later Y lines and higher levels are drawn above
    ''' earlier ones, and page y grows downward. Each array has 12 slots, indices 0 to 11.
    ''' </summary>
    Private xOrg(11), yOrg(11), zOrg(11) As Single
    ''' <summary>
    ''' Millimetres of building per page unit, so a length in mm divided by prnUnit gives its page
    ''' distance. setAxisPos sets it for printing, and drawFrameView overwrites it with the screen
    ''' scale.
    ''' </summary>
    Private prnUnit As Single               '印刷単位(mm/point)
    ''' <summary>
    ''' Page height reserved for one floor plan or one elevation block, including the margin
    ''' setAxisPos adds. pagePlan and pageFrame check these against bottom_y before drawing a block,
    ''' then advance cur_y by them.
    ''' </summary>
    Private hPlan As Single                 '平面図1個の高さ
    Private hFrame As Single                '軸組図1個の高さ
#End Region


#Region "印刷エリア制御データ"
    Private firstContents As Integer        '該当頁にて印刷すべき最初の項目
    Private lastContents As Integer         '該頁にて印刷すべき最後の項目
    ''' <summary>
    ''' Holds where the current item resumes on the next page. Its meaning depends on the item: the
    ''' level index in pagePlan, the frame-line index in pageFrame, or the row index into strData or
    ''' a list. 0 always means the item starts from its beginning, which also triggers the item
    ''' title and any first-page header.
    ''' </summary>
    Private startIndex As Integer           '項目内のどの部材から印刷するか
    Private curContents As Integer          '現在印刷中の項目
    ''' <summary>
    ''' Must run before the first printOnePage call, because it sets the metrics, margins and scale
    ''' that every page function uses. page_width and page_height are in the same units as g, and
    ''' the margins are converted with the 3.937-per-mm factor.
    ''' </summary>
    Public Sub initPrint(ByRef g As Drawing.Graphics, page_width As Single, page_height As Single)
        '印刷制御情報を初期化
        Dim fnt As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        '文字列行間隔
        chry = fnt.GetHeight(g)
        ' Treating half the line height as a character width makes a column number x land at
        ' origin_x + x × chrx in putString1. For example, column 26 with chry = 12 lies 156 units
        ' right of the margin.
        chrx = chry / 2
        line_h = 1.5 * chry
        'プリンター用の線幅を定義

        pr_line_width = 0.3
        paper_width = page_width
        paper_height = page_height
        '余白15ミリ
        origin_x = 59.055
        origin_y = 59.055
        cur_y = origin_y
        '印刷可能な領域の下端
        bottom_y = paper_height - origin_y
        ' Clears any resume point left by an earlier print run, so the first item starts at its
        ' beginning.
        startIndex = 0
        ' setAxisPos reads paper_width, paper_height, the margins, chrx and chry, so it has to
        ' come after all of them are set here.
        setAxisPos()
    End Sub
    ''' <summary>
    ''' Per-item print mode filled by setPrnContents: 0 skip, -1 single page, -2 multi-page drawing,
    ''' and a positive number for a row count or a one-page item. Indices 0 to 25 match the item
    ''' numbers used by printContents and the titles array.
    ''' </summary>
    Private prnContents(25) As Integer   '印刷項目
    ''' <summary>
    ''' Bar sizes, indexed by stored codes. printBeamList reads dati(2) + 1 for main bars and
    ''' dati(15) directly for stirrups. printWallList reads dati(11) directly and dati(14) + 1.
    ''' </summary>
    Private barName() As String = {"D10", "D13", "D16", "D19", "D22", "D25"}
    ''' <summary>
    ''' Row buffer shared across the pages of one item. List pages fill it only when startIndex is
    ''' 0, then read it from startIndex on later pages. Rows with several fields join them with
    ''' separate.
    ''' </summary>
    Private strData() As String
    ''' <summary>
    ''' Field separator inside strData rows. pageBldWeight and pageTau treat a row that does not
    ''' contain it as a section heading rather than a data row.
    ''' </summary>
    Const separate As String = "%"
    ''' <summary>
    ''' Report item numbers of the elevation items: 14 架構モデル, 15 梁の荷重項, and 16 to 18
    ''' the 常時, 積雪時 and 地震時の応力.
    ''' </summary>
    Const itemFrame As Integer = 14
    Const itemCmq As Integer = 15
    Const itemML As Integer = 16
    Const itemMS As Integer = 17
    Const itemME As Integer = 18

    ''' <summary>
    ''' When calc is 0, setPrnContents drops items 11 and above, printBasic skips the listResult
    ''' values, and printFrame keeps level lines at the raw ypos. drawFrameView overwrites it with
    ''' its done argument.
    ''' </summary>
    Public calc = 0

    ''' <summary>
    ''' Must run before printOnePage, because it sets firstContents, lastContents and curContents as
    ''' well as prnContents. For example, if only items 0 and 4 are ticked and listBeam.Count is 3,
    ''' then prnContents(0) is 1, prnContents(4) is 2, first is 0, and it returns 4. With nothing
    ''' printable it returns -1.
    ''' </summary>
    Public Function setPrnContents() As Integer
        'この関数は現在のprintクラスのprnItem()を参照して
        '印刷すべき項目をprnContents(index)に返す
        '返すデータ=0は印刷しない, =-1は単ページ, =-2は複ページ, >=1はその数の頁に印刷
        '返り値は印刷すべき項目のうち最後のものの番号
        firstContents = -1
        lastContents = -1

        For index = 0 To 25
            prnContents(index) = 0  '印刷数 = 0 として初期化
            ' With calc at 0, items 11 to 25 keep their 0 even when ticked, so they can never
            ' become first, last or current.
            If calc = 0 And index >= 11 Then Continue For
            If print.prnItem(index) = True Then
                Select Case index
                    Case 1  '平面図
                        prnContents(index) = -1
                    Case 19
                        ' Item 19 is selected only when shape.dati(11) is positive.
                        If shape.dati(11) > 0 Then prnContents(index) = -1
                    Case 2, itemFrame, itemCmq, itemML, itemMS, itemME     '軸組図・架構モデル・荷重項・応力
                        '軸組図は必ず複数頁印刷
                        prnContents(index) = -2  '複ページ
                    Case 3 '荷重リスト
                        ' Count - 1 leaves out entry 0, which pageLoadList also skips. A list
                        ' holding only that entry gives 0, so the item is dropped like an unticked
                        ' one.
                        prnContents(index) = listLoad.Count - 1
                    Case 4 '梁リスト
                        prnContents(index) = listBeam.Count - 1
                    Case 5 '壁リスト
                        prnContents(index) = listWall.Count - 1
                    Case 6 'スラブリスト
                        prnContents(index) = listSlab.Count - 1
                    Case 7 '小梁リスト
                        prnContents(index) = listSubBeam.Count - 1
                    Case 8 '床組リスト
                        prnContents(index) = listSlabSet.Count - 1
                    Case 9 '追加荷重リスト
                        prnContents(index) = listUserLoad.Count - 1
                    Case 10 '追加荷重の配置
                        ' Counts user loads from index 1 whose used field is positive. If none are
                        ' positive the item is skipped, even though pageUserLoad builds its rows
                        ' from the floor data and not from this count.
                        Dim cont As Integer = 0
                        For ic = 1 To listUserLoad.Count - 1
                            If listUserLoad(ic).used > 0 Then cont += 1
                        Next
                        prnContents(index) = cont
                    Case Else
                        ' Covers the one-page items that are ticked, for example 0, 11 to 13, and
                        ' 20 to 22.
                        prnContents(index) = 1   '単頁
                End Select
                ' First and last are recorded only for items that have something to print.
                If firstContents < 0 And prnContents(index) <> 0 Then firstContents = index
                If prnContents(index) <> 0 Then lastContents = index
            End If
        Next
        ' Printing starts at the first item with something to print. If nothing qualifies,
        ' curContents stays -1.
        curContents = firstContents
        Return lastContents     'データのある最後の項目
    End Function


    ''' <summary>
    ''' Chooses prnUnit so that the widest plan fits the printable width and the deepest plan fits
    ''' the printable height at print.scale. If either does not fit, it shrinks further. Then it
    ''' converts every span into page offsets in xOrg, yOrg and zOrg, and sets the block heights
    ''' hPlan and hFrame.
    ''' </summary>
    Private Sub setAxisPos()
        'この関数は柱の位置を決めて、軸組図・フレーム図出力用の座標を得る

        Dim lenX As Integer = 0
        Dim len As Integer
        'Y通り間最大寸法を求める
        For iy = 0 To shape.ynum - 1
            ' posFrame rows 0 to ynum-1 hold positions along each Y line, and rows from ynum on
            ' hold positions along each X line. The last minus the first entry is the line's drawn
            ' length in mm.
            len = posFrame(iy, shape.xnum - 1) - posFrame(iy, 0)
            If len > lenX Then lenX = len
        Next
        'Y通り間最大寸法は通り間寸法に印刷用寸法2000mmを加える
        lenX += 2000

        'X通り間最大寸法を求める
        Dim lenY As Integer = 0
        For ix = 0 To shape.xnum - 1
            ' Same span measure for the X lines, which sit ynum rows further down in posFrame.
            len = posFrame(ix + shape.ynum, shape.ynum - 1) - posFrame(ix + shape.ynum, 0)
            If len > lenY Then lenY = len
        Next
        'X通り間最大寸法は通り間寸法に印刷用寸法2000mmを加える
        lenY += 2000

        '軸組図最大高さを求める
        '軸組図最大高さは階高の合計に印刷用寸法2000mmを加える
        Dim lenZ As Integer = 0
        ' znum levels bound znum-1 storeys, so summing zlen(0..znum-2) gives the total height.
        ' lenZ only feeds hFrame and takes no part in choosing the scale.
        For iz = 0 To shape.znum - 2
            lenZ += shape.zlen(iz)
        Next
        lenZ += 2000

        'X軸と巾とを基準に単位を求める
        'プリンターの印刷可能な領域はpaper_width inch, paper_height inch
        Dim px As Single = paper_width - 2 * origin_x - 4 * chrx
        ' Usable area after both margins and a four-character allowance on each axis for labels.
        Dim py As Single = paper_height - 2 * origin_y - 4 * chry
        ' Page length of the plan at the requested scale. For example, lenX = 12000 mm at
        ' print.scale 100 gives 3.937 × 12000 / 100 = 472.4.
        Dim qx As Single = mmToInch * lenX / print.scale '(inch)
        Dim qy As Single = mmToInch * lenY / print.scale    '(inch)
        ' If the plan fits, the scale is lenX / qx, which equals print.scale / 3.937, about 25.4
        ' mm per unit at 1:100. If it does not fit, the scale is lenX / px, which just fills the
        ' width: with px = 400 the 12000 mm plan gets 30 mm per unit.
        Dim sx As Single = If(qx < px, lenX / qx, lenX / px)    '(mm/point)
        Dim sy As Single = If(qy < py, lenY / qy, lenY / py)    '(mm/point)
        ' A larger mm-per-unit draws smaller, so taking the larger of the two makes both
        ' directions fit.
        prnUnit = Math.Max(sx, sy)
        xOrg(0) = 0
        ' For example, with xlen 6000 and 4000 at 25.4 mm per unit, xOrg becomes 0, 236.2, 393.7.
        For ix = 0 To shape.xnum - 2
            xOrg(ix + 1) = xOrg(ix) + shape.xlen(ix) / prnUnit
        Next
        yOrg(0) = 0
        For iy = 0 To shape.ynum - 2
            ' Subtracting puts each later Y line higher on the page, because page y grows
            ' downward.
            yOrg(iy + 1) = yOrg(iy) - shape.ylen(iy) / prnUnit
        Next
        zOrg(0) = 0
        For iz = 0 To shape.znum - 2
            zOrg(iz + 1) = zOrg(iz) - shape.zlen(iz) / prnUnit
        Next
        ' lenY and lenZ already include 2000 mm, so each block ends up 4000 mm taller than the
        ' structure itself.
        hPlan = (lenY + 2000) / prnUnit
        hFrame = (lenZ + 2000) / prnUnit
    End Sub
#End Region


    ''' <summary>
    ''' Draws one page and returns 1 when the whole report is finished, or 0 when another page is
    ''' needed. Each item begins on a fresh page: when an item completes on this page, the next
    ''' printable item is only made current here and starts on the following call.
    ''' </summary>
    Public Function printOnePage(g As Drawing.Graphics) As Integer
        '1頁分の内容を印刷
        cur_y = origin_y
        ' prnPageCount is read as the running page number, so the title appears only on the first
        ' page.
        If prnPageCount = 1 Then
            'タイトルは1頁目にのみ印刷
            prnCaption(g)
        End If
        '頁数を印刷
        prnPageNum(g)
        If printContents(g) = 1 Then   '印刷結果をリターンコードとして返す
            ' The last item just finished, so the report is complete.
            If curContents = lastContents Then Return 1
            Dim nextContents As Integer = -1
            ' Skips items whose prnContents is 0, the same rule setPrnContents used when it picked
            ' lastContents.
            For index = curContents + 1 To lastContents
                If prnContents(index) <> 0 Then
                    nextContents = index
                    Exit For
                End If
            Next
            If nextContents < 0 Then Return 1
            curContents = nextContents
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Prints the current item's title on its first page, then dispatches to the item's page
    ''' function. Every page function returns 1 when the item is finished or 0 after storing its
    ''' resume point in startIndex.
    ''' </summary>
    Private Function printContents(g As Drawing.Graphics) As Integer
        Dim ret As Integer = 1
        If startIndex = 0 Then
            ' 23 titles, indices 0 to 22, one per item number that the Select below can dispatch.
            Dim titles() = New String() {"建物と計算の概要", "梁伏図", "軸組図",
                "床荷重リスト", "大梁リスト", "壁リスト", "スラブリスト",
                "小梁リスト", "床組リスト", "追加荷重リスト", "追加荷重の配置",
                "建物重量の内訳", "設計地震力", "壁量の集計", "架構モデル", "梁の荷重項", "常時の応力", "積雪時の応力",
                "地震時の応力", "地中梁の地反力",
                "平均せん断応力度・ねじれ補正係数", "偏心率 ( 参考値 )",
                "終了メッセージ"}

            Dim fnt As System.Drawing.Font = New System.Drawing.Font(fontGothic, fontSize2)
            putString1(g, fnt, 0, 0, titles(curContents))
            ' Two text lines of gap between the title and the item's content.
            cur_y += 2 * chry
        End If

        Select Case curContents
            Case 0
                '建物概要
                ret = printBasic(g)
            Case 1
                '平面図
                ret = pagePlan(g)
            ' All elevation-based items share pageFrame. curContents then decides which labels and
            ' results printFrame and printFrameResult add.
            Case 2, itemFrame, itemCmq, itemML, itemMS, itemME
                '軸組図
                ret = pageFrame(g)
            Case 3
                '荷重リスト
                ret = pageLoadList(g)
            Case 4
                '大梁リスト
                ret = pageBeamList(g)
            Case 5
                '壁リスト
                ret = pageWallList(g)
            Case 6
                'スラブリスト
                ret = pageSlabList(g)
            Case 7
                '小梁リスト
                ret = pageSubBeamList(g)
            Case 8
                'スラブセットリスト
                ret = pageSlabSetList(g)
            Case 9
                '追加荷重リスト
                ret = pageUserLoadList(g)
            Case 10
                '追加荷重の配置
                ret = pageUserLoad(g)
            Case 11
                '固定荷重積載荷重の内訳
                ret = pageBldWeight(g)
            Case 12
                '地震力の概要
                ret = pageEload(g)
            Case 13
                ret = pageSumWall(g)
            Case 19
                ret = pageBase(g)
            Case 20
                ret = pageTau(g)
            Case 21
                ret = pageRe(g)
            Case 22
                ret = pageInfo(g)
        End Select
        ' A finished item leaves startIndex at 0 so the next item starts from its beginning. The
        ' page functions already reset it themselves.
        If ret = 1 Then
            startIndex = 0  '次ページは先頭から印刷
        End If
        Return ret
    End Function

    '建物概要出力
    Private Function printBasic(g As Drawing.Graphics) As Integer

        Dim fnt As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)

        '■基本パラメータ
        putString1(g, fnt, 0, 0, "・建物の規模")
        Dim s(2) As String
        ' With no basement, znum levels give znum-1 storeys above ground. With a basement, one
        ' storey is underground. For example, znum = 4 prints three storeys, or one below and two
        ' above.
        If shape.basement = 0 Then
            s(0) = "地上" & CStr(shape.znum - 1) & "階建"
        Else
            s(0) = "地下1階 地上" & CStr(shape.znum - 2) & "階建"
        End If
        s(1) = "軒高 " & shape.height.ToString("0.00") & " m"
        s(2) = "( GLから1階床までの距離 " & shape.dati(15) & " mm )"
        cur_y += line_h
        putString1(g, fnt, 0, 2, s(0) & "  " & s(1) & "  " & s(2))
        s(0) = "・各階の標準梁せい mm ( 構造階高設定用 ) : "
        ' dati(1) = 0 selects automatic calculation. Otherwise the per-level stdBeam values are
        ' listed from the top level down to level 0.
        s(1) = If(shape.dati(1) = 0, "各通りごとに自動計算", "直接入力")
        cur_y += line_h
        putString1(g, fnt, 0, 0, s(0) & s(1))
        If shape.dati(1) > 0 Then
            For i As Integer = shape.znum - 1 To 0 Step -1
                cur_y += line_h
                putString1(g, fnt, 0, 2, shape.zname(i))
                putString1(g, fnt, 0, 10, addSpace(CStr(shape.stdBeam(i)), 6))
            Next
        End If
        s(0) = "・各階の標準スラブ厚 mm ( 梁自重算定用 ) : "
        s(1) = If(shape.dati(2) = 0, "自動計算", "直接入力")
        cur_y += line_h
        putString1(g, fnt, 0, 0, s(0) & s(1))
        If shape.dati(2) > 0 Then
            For i As Integer = shape.znum - 1 To 0 Step -1
                cur_y += line_h
                putString1(g, fnt, 0, 2, shape.zname(i))
                putString1(g, fnt, 0, 10, addSpace(CStr(shape.stdSlab(i)), 6))
            Next
        ElseIf calc > 0 Then
            For i As Integer = shape.znum - 1 To 0 Step -1
                cur_y += line_h
                putString1(g, fnt, 0, 2, shape.zname(i))
                putString1(g, fnt, 0, 10, addSpace(CStr(listResult(i).stdSlab), 6))
            Next
        End If
        s(0) = "・各階の床面積 m2 ( 壁量判定用 ) : "
        s(1) = If(shape.dati(0) = 0, "自動計算", "直接入力")
        cur_y += line_h
        putString1(g, fnt, 0, 0, s(0) & s(1))
        If shape.dati(0) > 0 Then
            ' The loop stops at level 1, so level 0 gets no floor-area row.
            For i As Integer = shape.znum - 1 To 1 Step -1
                cur_y += line_h
                putString1(g, fnt, 0, 2, shape.zname(i))
                putString1(g, fnt, 0, 10, addSpace(shape.area(i).ToString("0.0"), 8))
            Next
        ElseIf calc > 0 Then
            For i As Integer = shape.znum - 1 To 1 Step -1
                cur_y += line_h
                putString1(g, fnt, 0, 2, shape.zname(i))
                putString1(g, fnt, 0, 10, addSpace(listResult(i).resf(0).ToString("0.0"), 8))
            Next
        End If

        '固定荷重
        cur_y += line_h
        putString1(g, fnt, 0, 0, "・固定荷重")
        s(0) = "RCの単位体積重量 " & shape.dati(4) & " kN/m3"
        ' dati(5) and dati(6) are stored at 1000 times the kN/m2 value. For example, 1500 prints
        ' as 1.50.
        s(1) = "壁の仕上げ重量 " & (0.001 * shape.dati(5)).ToString("0.00") & " kN/m2"
        s(2) = "梁の仕上げ重量 " & (0.001 * shape.dati(6)).ToString("0.00") & " kN/m2"
        cur_y += line_h
        putString1(g, fnt, 0, 2, s(0) & "  " & s(1) & "  " & s(2))

        '積雪荷重
        cur_y += line_h
        putString1(g, fnt, 0, 0, "・積雪荷重")
        If shape.dati(12) = 0 Then
            cur_y += line_h
            putString1(g, fnt, 0, 2, "なし")
        Else
            s(0) = "最深積雪量 : " & shape.dati(13) & " cm"
            s(1) = If(shape.dati(12) = 1, "( 一般区域 )", "( 多雪区域 )")
            s(2) = "雪の単位重量 : 積雪1cmにつき " & shape.dati(14) & " N/m2"
            cur_y += line_h
            putString1(g, fnt, 0, 2, s(0) & "  " & s(1) & "  " & s(2))
        End If

        '地震荷重
        cur_y += line_h
        putString1(g, fnt, 0, 0, "・地震荷重")
        ' dati(3) is the zone factor × 100. For example, 100 prints as 1.00.
        s(0) = "地域係数 " & (0.01 * shape.dati(3)).ToString("0.00")
        s(1) = "標準層せん断力係数 C0 = 0.2"
        cur_y += line_h
        putString1(g, fnt, 0, 2, s(0) & "  " & s(1))

        '使用材料
        cur_y += line_h
        putString1(g, fnt, 0, 0, "・使用材料")
        s(0) = "コンクリート Fc" & shape.dati(7)
        s(1) = "鉄筋 "
        ' dati(8) picks one of the two fixed rebar grade splits, so only the boundary bar size
        ' changes.
        s(2) = If(shape.dati(8) = 0, "D13以下 : SD295  D16以上 : SD345",
            "D16以下 : SD295  D19以上 : SD345")
        cur_y += line_h
        putString1(g, fnt, 0, 2, s(0) & "  " & s(1) & s(2))

        '応力計算
        cur_y += line_h
        putString1(g, fnt, 0, 0, "・応力計算")
        s(0) = "地震時応力の計算 : 平均せん断応力度法 ( 反曲点高比 0.5 )"
        s(1) = If(shape.dati(9) = 0, "行わない", "行う")
        s(1) = "地震時応力のねじれ補正 : " & s(1)
        s(2) = If(shape.dati(11) = 0, "行わない", "行う")
        s(2) = "連続基礎の地反力の計算 : " & s(2)
        For i = 0 To 2
            cur_y += line_h
            putString1(g, fnt, 0, 2, s(i))
        Next

        '断面計算
        cur_y += line_h
        putString1(g, fnt, 0, 0, "・断面計算")
        s(0) = If(shape.dati(10) = 0, "構造階高芯", "梁面")
        s(0) = "耐力壁の設計曲げの採用位置 : " & s(0)
        cur_y += line_h
        putString1(g, fnt, 0, 2, s(0))

        '使用プログラム
        cur_y += line_h
        putString1(g, fnt, 0, 0, "・使用プログラム")
        cur_y += line_h
        putString1(g, fnt, 0, 2, "かんたん壁式構造 " & strVerInfo())

        '計算理論の詳細
        cur_y += line_h
        putString1(g, fnt, 0, 0, "・計算理論の詳細")
        cur_y += line_h
        putString1(g, fnt, 0, 2, "https://docs.example/ezwall/manual.pdf")


        Return 1
    End Function

    '平面図
    Private Function pagePlan(g As Drawing.Graphics) As Integer
        ' Leaves 3000 mm of the block's left side for axis labels and dimension lines. Subtracting
        ' shape2.minMovex moves the origin right when that value is negative.
        Dim xs As Single = origin_x + 3000 / prnUnit        '図面原点 x 座標
        xs -= shape2.minMovex / prnUnit

        Dim x(11) As Single         'x軸目盛の位置座標
        For ix = 0 To shape.xnum - 1
            x(ix) = xOrg(ix) + xs
        Next
        Dim fnt As New System.Drawing.Font(fontGothic, fontSize2)
        '印刷データ
        Dim y(11) As Single     'y軸目盛の位置座標
        Dim node(11, 11, 1) As Single    '節点座標
        For iz = startIndex To shape.znum - 1
            ' The 2 × chry allowance covers the level header drawn above the plan.
            If cur_y + hPlan + 2 * chry > bottom_y Then
                '現在の頁に平面図が入らない場合
                startIndex = iz
                cur_y = origin_y
                Return 0
            End If
            '平面図の下端
            Dim ys As Single = (2500 / prnUnit - 2 * chrx)
            ys -= shape2.minMovey / prnUnit
            For iy = 0 To shape.ynum - 1
                ' yOrg is zero or negative, so row 0 sits lowest and later rows climb toward
                ' cur_y.
                y(iy) = yOrg(iy) + cur_y + hPlan - ys
            Next

            For ix = 0 To shape.xnum - 1
                For iy = 0 To shape.ynum - 1
                    ' posPlan gives each grid node's position in mm. x is added and y subtracted
                    ' because the plan's y axis points up the page.
                    node(ix, iy, 0) = xs + posPlan(ix, iy, 0) / prnUnit
                    node(ix, iy, 1) = cur_y + hPlan - ys - posPlan(ix, iy, 1) / prnUnit
                Next
            Next

            'ヘッダー
            putString1(g, fnt, 1, 2, shape.zname(iz) & " 階")
            '部材
            printPlan(g, x, y, node, listFloor(iz).dati)
            ' The next level's block starts directly below this one.
            cur_y += hPlan
        Next
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function

    ''' <summary>
    ''' plan(,,) layer numbers as read here: 0/1 are the x beam id and span count, 2/3 the y beam id
    ''' and span count, 4/5 the x and y wall ids, 6 to 8 the slab set and its spans, 11 to 14 the
    ''' cantilever beams for directions 1 to 4, and 15 to 18 the cantilever slab items.
    ''' </summary>
    Private Sub printPlan(g As Drawing.Graphics, xpos() As Single, ypos() As Single, node(,,) As Single,
                          plan(,,) As Integer)
        Dim fnt As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)

        Dim tail As Double = 0.75 * chrx
        Dim r As Double = 0.75 * chrx
        ' The dimension line sits 2000 mm below row 0, inside the margin setAxisPos added.
        Dim yt As Single = ypos(0) + 2000 / prnUnit

        'x軸目盛
        Dim fntGothic As New System.Drawing.Font(fontGothic, fontSize2)
        For icol = 0 To shape.xnum - 1
            g.DrawString(shape.xname(icol), fntGothic, Brushes.Black, xpos(icol) - chrx, yt - chry - tail)
            If icol < shape.xnum - 1 Then
                prnGuideLine(g, fnt, xpos(icol), yt, xpos(icol + 1), yt, 0, CStr(shape.xlen(icol)))
            End If
        Next
        'y軸目盛
        Dim xt As Single = xpos(0) - 2000 / prnUnit
        For irow = 0 To shape.ynum - 1
            g.DrawString(shape.yname(irow), fntGothic, Brushes.Black, xt + tail, ypos(irow) - 0.5 * chry)
            If irow < shape.ynum - 1 Then _
                prnGuideLine(g, fnt, xt, ypos(irow), xt, ypos(irow + 1), 1, CStr(shape.ylen(irow)))
        Next

        '床スラブ
        For icol = 0 To shape.xnum - 2
            For irow = 0 To shape.ynum - 2
                '床スラブ位置データがすべて存在するとき
                If plan(icol, irow, 6) > 0 And plan(icol, irow, 7) > 0 And plan(icol, irow, 8) > 0 Then _
                    prnSlabSet(g, node, plan, fnt, icol, irow, plan(icol, irow, 6))
            Next
        Next

        '片持スラブ
        For irow = 0 To shape.ynum - 2
            ' Cantilever slabs on the -x side are checked only at column 0, and on the +x side
            ' only at the last column. Their y extent comes from the span count in layer 3, and
            ' their tip beam from layers 11 and 12.
            If plan(0, irow, 17) > 0 Then prnCantiSlab(g, node, fnt, 0, irow, 0, irow + plan(0, irow, 3), 1, plan(0, irow, 17), plan(0, irow, 11))
            If plan(shape.xnum - 1, irow, 18) > 0 Then _
                    prnCantiSlab(g, node, fnt, shape.xnum - 1, irow, shape.xnum - 1, irow + plan(shape.xnum - 1, irow, 3), 2, plan(shape.xnum - 1, irow, 18), plan(shape.xnum - 1, irow, 12))
        Next
        For icol = 0 To shape.xnum - 2
            ' Same as above for the -y edge at row 0 and the +y edge at the last row, using layer
            ' 1 for the x extent and layers 13 and 14 for the beams.
            If plan(icol, 0, 15) > 0 Then prnCantiSlab(g, node, fnt, icol, 0, icol + plan(icol, 0, 1), 0, 3, plan(icol, 0, 15), plan(icol, 0, 13))
            If plan(icol, shape.ynum - 1, 16) > 0 Then _
                    prnCantiSlab(g, node, fnt, icol, shape.ynum - 1, icol + plan(icol, shape.ynum - 1, 1), shape.ynum - 1, 4, plan(icol, shape.ynum - 1, 16), plan(icol, shape.ynum - 1, 14))
        Next

        '大梁
        'x方向大梁
        For icol = 0 To shape.xnum - 2
            For irow = 0 To shape.ynum - 1
                ' Needs both an id and a span count. The end node is plan(...,1) columns to the
                ' right on the same row.
                If plan(icol, irow, 0) > 0 And plan(icol, irow, 1) > 0 Then _
                    prnBeamPlan(g, fnt, node(icol, irow, 0), node(icol, irow, 1),
                                node(icol + plan(icol, irow, 1), irow, 0), node(icol + plan(icol, irow, 1), irow, 1), 0, r, listBeam(plan(icol, irow, 0)).name)
            Next
        Next
        'y方向大梁
        For icol = 0 To shape.xnum - 1
            For irow = 0 To shape.ynum - 2
                If plan(icol, irow, 2) > 0 And plan(icol, irow, 3) > 0 Then _
                    prnBeamPlan(g, fnt, node(icol, irow, 0), node(icol, irow, 1),
                                node(icol, irow + plan(icol, irow, 3), 0), node(icol, irow + plan(icol, irow, 3), 1), 1, r, listBeam(plan(icol, irow, 2)).name)
            Next
        Next
        '片持梁
        For icol = 0 To shape.xnum - 1
            For irow = 0 To shape.ynum - 1
                For i = 1 To 4
                    ' Layers 11 to 14 hold one cantilever beam per direction. listBeam's dati(20)
                    ' is its length in mm.
                    If plan(icol, irow, 10 + i) > 0 Then
                        Dim ltail As Single = listBeam(plan(icol, irow, 10 + i)).dati(20) / prnUnit
                        Select Case i
                            Case 1
                                ' Case 1 extends left and case 2 right. Case 3 extends down the
                                ' page (-y) and case 4 up the page (+y), because page y is
                                ' inverted.
                                prnBeamPlan(g, fnt, node(icol, irow, 0) - ltail, node(icol, irow, 1),
                                node(icol, irow, 0), node(icol, irow, 1), 0, r, listBeam(plan(icol, irow, 10 + i)).name)
                            Case 2
                                prnBeamPlan(g, fnt, node(icol, irow, 0), node(icol, irow, 1),
                                node(icol, irow, 0) + ltail, node(icol, irow, 1), 0, r, listBeam(plan(icol, irow, 10 + i)).name)
                            Case 3
                                prnBeamPlan(g, fnt, node(icol, irow, 0), node(icol, irow, 1) + ltail,
                                node(icol, irow, 0), node(icol, irow, 1), 1, r, listBeam(plan(icol, irow, 10 + i)).name)
                            Case 4
                                prnBeamPlan(g, fnt, node(icol, irow, 0), node(icol, irow, 1),
                                node(icol, irow, 0), node(icol, irow, 1) - ltail, 1, r, listBeam(plan(icol, irow, 10 + i)).name)
                        End Select
                    End If
                Next
            Next
        Next

        '耐力壁
        'x方向
        For icol = 0 To shape.xnum - 2
            For irow = 0 To shape.ynum - 1
                ' A wall is drawn only where a girder exists on the same bay, and it takes its end
                ' node from the girder's span count.
                If plan(icol, irow, 0) > 0 And plan(icol, irow, 4) > 0 Then _
                       prnWallPlan(g, node, plan, fnt, icol, irow, 0, r, plan(icol, irow, 4))
            Next
        Next
        'y方向
        For icol = 0 To shape.xnum - 1
            For irow = 0 To shape.ynum - 2
                If plan(icol, irow, 2) > 0 And plan(icol, irow, 5) > 0 Then _
                       prnWallPlan(g, node, plan, fnt, icol, irow, 1, r, plan(icol, irow, 5))
            Next
        Next
    End Sub


    '梁を印刷 : xy : 0 x方向  1 y方向
    Private Sub prnBeamPlan(g As Drawing.Graphics, fnt As System.Drawing.Font,
                        x1 As Single, y1 As Single, x2 As Single, y2 As Single,
                        xy As Integer, w As Single, name As String)
        Dim br As New SolidBrush(Color.FromArgb(192, 192, 192))
        Dim labelGap As Single = 0.5 * chrx
        Dim d As Double = 0.5 * w
        Dim gp As New System.Drawing.Drawing2D.GraphicsPath
        If xy = 0 Then
            Dim p1 As New Point(x1, y1 - d)
            Dim p2 As New Point(x1, y1 + d)
            Dim p3 As New Point(x2, y2 + d)
            Dim p4 As New Point(x2, y2 - d)
            gp.AddPolygon({p1, p2, p3, p4})
            g.FillPath(br, gp)
            If name <> "" Then
                Dim pos As Point = prnPos(name, (x1 + x2) / 2, (y1 + y2) / 2, 0)
                g.DrawString(name, fnt, Brushes.Black, pos.X, pos.Y - chry - labelGap)
            End If
        Else
            Dim p1 As New Point(x1 - d, y1)
            Dim p2 As New Point(x1 + d, y1)
            Dim p3 As New Point(x2 + d, y2)
            Dim p4 As New Point(x2 - d, y2)
            gp.AddPolygon({p1, p2, p3, p4})
            g.FillPath(br, gp)
            ' y-direction beams always call putRotate90, even with an empty name.
            Dim pos As Point = prnPos(name, (x1 + x2) / 2, (y1 + y2) / 2, 1)
            putRotate90(g, name, fnt, pos.X, pos.Y)
        End If
        br.Dispose() : gp.Dispose()
    End Sub

    '指定された壁のデータを読み出して印刷
    Private Sub prnWallPlan(g As Drawing.Graphics, node(,,) As Single, plan(,,) As Integer,
                            fnt As System.Drawing.Font, x0 As Integer, y0 As Integer,
                            xy As Integer, wb As Single, index As Integer)
        Dim x1 As Single = node(x0, y0, 0)
        Dim y1 As Single = node(x0, y0, 1)
        ' Integer ends mean the far node is rounded to whole page units before posOnLine uses it.
        Dim x2, y2 As Integer
        Dim lw As Double        '柱間長
        If xy = 0 Then
            x2 = node(x0 + plan(x0, y0, 1), y0, 0)
            y2 = node(x0 + plan(x0, y0, 1), y0, 1)
            lw = lenLine(posPlan(x0, y0, 0), posPlan(x0, y0, 1),
                            posPlan(x0 + plan(x0, y0, 1), y0, 0), posPlan(x0 + plan(x0, y0, 1), y0, 1))
        Else
            x2 = node(x0, y0 + plan(x0, y0, 3), 0)
            y2 = node(x0, y0 + plan(x0, y0, 3), 1)
            lw = lenLine(posPlan(x0, y0, 0), posPlan(x0, y0, 1),
                            posPlan(x0, y0 + plan(x0, y0, 3), 0), posPlan(x0, y0 + plan(x0, y0, 3), 1))
        End If
        Dim wallinfo(2, 1) As Integer
        ' Each wallinfo row holds a segment's start and end distance in mm from node 1. The array
        ' has room for three segments.
        Dim segNum As Integer = infoWallPlan(lw, index, wallinfo)
        Dim lastSeg As Integer = segNum - 1

        '壁を描く
        Dim gp As New System.Drawing.Drawing2D.GraphicsPath
        Dim p1, p2, p3, p4 As New Point
        Dim x3, y3, x4, y4 As Integer
        Dim hWidth As Single = wb / 2
        If xy = 0 Then
            For i = 0 To lastSeg
                ' Converts the mm distances into page points on the line from (x1, y1) to (x2,
                ' y2), after scaling by prnUnit.
                posOnLine(x1, y1, x2, y2, wallinfo(i, 0) / prnUnit, x3, y3)
                posOnLine(x1, y1, x2, y2, wallinfo(i, 1) / prnUnit, x4, y4)
                p1.X = x3 : p1.Y = y3 - hWidth
                p2.X = x3 : p2.Y = y3 + hWidth
                p3.X = x4 : p3.Y = y4 + hWidth
                p4.X = x4 : p4.Y = y4 - hWidth
                gp.AddPolygon({p1, p2, p3, p4})
                g.FillPath(Brushes.Black, gp)
            Next
        Else
            For i = 0 To lastSeg
                posOnLine(x1, y1, x2, y2, wallinfo(i, 0) / prnUnit, x3, y3)
                posOnLine(x1, y1, x2, y2, wallinfo(i, 1) / prnUnit, x4, y4)
                p1.X = x3 - hWidth : p1.Y = y3
                p2.X = x3 + hWidth : p2.Y = y3
                p3.X = x4 + hWidth : p3.Y = y4
                p4.X = x4 - hWidth : p4.Y = y4
                gp.AddPolygon({p1, p2, p3, p4})
                g.FillPath(Brushes.Black, gp)
            Next
        End If
        ' The label is drawn only when the current item is the floor plan (item 1).
        If curContents = 1 Then '平面図
            Dim xt As Single = chrx / 2
            Dim wname As String = listWall(index).name
            Dim cx As Integer = (x1 + x2) \ 2
            Dim cy As Integer = (y1 + y2) \ 2
            If xy = 0 Then
                Dim pos As Point = prnPos(wname, cx, cy, 0)
                g.DrawString(wname, fnt, Brushes.Black, pos.X, pos.Y + xt)
            Else
                Dim pos As Point = prnPos(wname, cx, cy, 1)
                ' Shifted right by a line height plus a gap, so the rotated text clears the wall
                ' band.
                putRotate90(g, wname, fnt, pos.X + chry + 2 * xt, pos.Y)
            End If
        End If
    End Sub


    'スラブ, 小梁を配置
    Private Sub prnSlabSet(g As Drawing.Graphics, node(,,) As Single, plan(,,) As Integer,
                           fnt As System.Drawing.Font, x0 As Integer, y0 As Integer, index As Integer)
        If listSlabSet(index).dati(9) = 0 Then Exit Sub
        Dim xs As Integer = node(x0, y0, 0)
        Dim ys As Integer = node(x0, y0 + plan(x0, y0, 8), 1)
        Dim xe As Integer = node(x0 + plan(x0, y0, 7), y0, 0)
        Dim ye As Integer = node(x0 + plan(x0, y0, 7), y0, 1)
        Dim slabInfo(3, 4), beamInfo(2, 4) As Integer
        Dim nNum, bNum As Integer
        infoSlabPlan(xs, ys, xe, ye, index, prnUnit, slabInfo, beamInfo, nNum, bNum)

        'スラブの描画
        For i = 1 To nNum
            ' Column 4 holds the slab id; a zero id leaves that panel unlabelled. The label is
            ' centred on the panel's rectangle from columns 0 to 3.
            If slabInfo(i, 4) > 0 Then  '位置番号の印刷
                Dim pos As Point = prnPos(listSlab(slabInfo(i, 4)).name, (slabInfo(i, 0) + slabInfo(i, 2)) / 2,
                            (slabInfo(i, 1) + slabInfo(i, 3)) / 2, 0)
                g.DrawString(listSlab(slabInfo(i, 4)).name, fnt, Brushes.Black, pos.X, pos.Y - chry)
            End If
        Next

        '小梁の描画
        If bNum > 0 Then
            Dim subBeamWidth As Single = 0.5 * chrx
            For i = 1 To bNum
                ' Equal y ends mean a horizontal, x-direction sub-beam; anything else is drawn as
                ' vertical.
                If beamInfo(i, 1) = beamInfo(i, 3) Then     'x方向小梁
                    prnBeamPlan(g, fnt, beamInfo(i, 0), beamInfo(i, 1),
                                beamInfo(i, 2), beamInfo(i, 3), 0, subBeamWidth,
                                listSubBeam(beamInfo(i, 4)).name)
                    If listSubBeam(beamInfo(i, 4)).dati(2) > 0 Then   'x方向壁下小梁
                        ' The wall on the sub-beam is a black bar starting dati(5) mm from the
                        ' beam start and running dati(4) mm.
                        Dim x As Single = beamInfo(i, 0) + listSubBeam(beamInfo(i, 4)).dati(5) / prnUnit
                        Dim wallLen As Single = listSubBeam(beamInfo(i, 4)).dati(4) / prnUnit
                        ' The wall bar is as wide as the sub-beam band and centred on the beam
                        ' line.
                        g.FillRectangle(Brushes.Black, x, beamInfo(i, 1) - subBeamWidth / 2, wallLen, subBeamWidth)
                    End If
                Else    'Y方向小梁

                    prnBeamPlan(g, fnt, beamInfo(i, 0), beamInfo(i, 1),
                                beamInfo(i, 2), beamInfo(i, 3), 1, subBeamWidth,
                                listSubBeam(beamInfo(i, 4)).name)
                    If listSubBeam(beamInfo(i, 4)).dati(2) > 0 Then   'y方向壁下小梁
                        ' A y-direction sub-beam is measured upward on the page, so the bar ends
                        ' at y and starts wallLen above it.
                        Dim y As Single = beamInfo(i, 1) - listSubBeam(beamInfo(i, 4)).dati(5) / prnUnit
                        Dim wallLen As Single = listSubBeam(beamInfo(i, 4)).dati(4) / prnUnit
                        g.FillRectangle(Brushes.Black, beamInfo(i, 0) - subBeamWidth / 2, y - wallLen, subBeamWidth, wallLen)
                    End If
                End If
            Next
        End If
    End Sub

    '片持スラブを配置. dir : 片持ち方向 1 : -x, 2 : +x, 3 : -y, 4 : +y
    Private Sub prnCantiSlab(g As Drawing.Graphics, node(,,) As Single, fnt As System.Drawing.Font,
                             x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer, dir As Integer,
                             idSlabSet As Integer, idBeam As Integer)
        Dim x, y, bx, by As Single
        Dim l As Single = listBeam(idBeam).dati(20) / prnUnit
        Select Case dir
            ' For ±x, the box spans from row y2 (higher on the page, smaller y) down to row y1, so
            ' by = y1 minus y2 in page coordinates. Its width is the beam length l.
            Case 1 : x = node(x1, y1, 0) - l : y = node(x1, y2, 1) : bx = l : by = node(x1, y1, 1) - node(x1, y2, 1)
            Case 2 : x = node(x1, y1, 0) : y = node(x1, y2, 1) : bx = l : by = node(x1, y1, 1) - node(x1, y2, 1)
            ' For -y the box hangs l below row y1 on the page; for +y it starts l above. Its width
            ' runs from column x1 to column x2.
            Case 3 : x = node(x1, y1, 0) : y = node(x1, y1, 1) : by = l : bx = node(x2, y1, 0) - node(x1, y1, 0)
            Case 4 : x = node(x1, y1, 0) : y = node(x1, y1, 1) - l : by = l : bx = node(x2, y1, 0) - node(x1, y1, 0)
        End Select
        'スラブ枚数は1とする
        Dim idSlab As Integer = listSlabSet(idSlabSet).dati(4)
        Dim pos As Point = prnPos(listSlab(idSlab).name, x + bx / 2, y + by / 2, 0)
        g.DrawString(listSlab(idSlab).name, fnt, Brushes.Black, pos.X, pos.Y - chrx)   '位置番号の印刷
        '小梁は1本
        Dim idSubBeam As Integer = listSlabSet(idSlabSet).dati(7)
        Dim xt As Single = 0.5 * chrx
        '先端小梁を描く
        Select Case dir
            ' The tip beam lies on the box edge away from the supporting girder: the left edge for
            ' -x, right for +x, bottom for -y and top for +y.
            Case 1 : prnBeamPlan(g, fnt, x, y + by, x, y, 1, xt, listSubBeam(idSubBeam).name)
            Case 2 : prnBeamPlan(g, fnt, x + bx, y + by, x + bx, y, 1, xt, listSubBeam(idSubBeam).name)
            Case 3 : prnBeamPlan(g, fnt, x, y + by, x + bx, y + by, 0, xt, listSubBeam(idSubBeam).name)
            Case 4 : prnBeamPlan(g, fnt, x, y, x + bx, y, 0, xt, listSubBeam(idSubBeam).name)
        End Select
    End Sub

#Region "軸組図"

    ''' <summary>
    ''' Draws elevations for every frame line: Y lines first (indices 0 to ynum-1), then X lines
    ''' (ynum to ynum+xnum-1), each in a block hFrame tall. It serves the frame drawing (item 2) and
    ''' the result items 14 to 18. A block that would pass bottom_y stores its line index in
    ''' startIndex and returns 0.
    ''' </summary>
    Private Function pageFrame(g As Drawing.Graphics) As Integer
        Dim xs As Single = origin_x + 3000 / prnUnit        '図面原点 x 座標
        ' Both orientations share one origin, so it is shifted by the smaller of the two plan
        ' offsets.
        xs -= Math.Min(shape2.minMovex, shape2.minMovey) / prnUnit
        Dim x(11) As Single         'Y通り軸組図の目盛の位置座標
        ' x holds the grid ticks for Y lines and y those for X lines. Both start at xs and step by
        ' the span lengths.
        x(0) = xs
        For ix = 1 To shape.xnum - 1
            x(ix) = x(ix - 1) + shape.xlen(ix - 1) / prnUnit
        Next
        Dim y(11) As Single         'X通り軸組図の目盛の位置座標
        y(0) = xs
        For iy = 1 To shape.ynum - 1
            y(iy) = y(iy - 1) + shape.ylen(iy - 1) / prnUnit
        Next
        Dim ys(4) As Single            '各階の印刷用 y 座標
        Dim fntGothic As New System.Drawing.Font(fontGothic, fontSize2)
        Dim fnt As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)

        'ヘッダー注釈
        If startIndex = 0 Then
            '1頁目のみ
            Select Case curContents
                Case itemFrame
                    putString1(g, fnt, 0, 2, "白抜き数字 : 壁梁・耐力壁の識別番号")
                    cur_y += line_h
                Case itemCmq
                    putString1(g, fnt, 0, 2, "梁端部 : 固定端モーメント kN･m.  梁中央 : 中央モーメント kN･m　( 左右端の大きい方のせん断力 kN )")
                    cur_y += line_h
                Case itemML
                    putString1(g, fnt, 0, 2, "梁端部 : 曲げ kN･m.  梁中央 : 曲げ kN･m ( 左右端の大きい方のせん断力 kN ). 耐力壁中央　: 軸力 kN")
                    cur_y += line_h
                Case itemMS
                    putString1(g, fnt, 0, 2, "梁端部 : 曲げ kN･m.  梁中央 : 曲げ kN･m ( 左右端の大きい方のせん断力 kN )")
                    cur_y += line_h
                Case itemME
                    putString1(g, fnt, 0, 2, "部材端部 : 曲げ kN･m.  梁中央 : せん断力 kN. 耐力壁 上 : せん断力 kN. 下 : 軸力 kN ( C 圧縮, T 引張 )")
                    cur_y += line_h
            End Select
        End If

        Dim axis(11) As Single   '節点の印刷用 x 座標
        For iline = startIndex To shape.ynum + shape.xnum - 1
            If cur_y + hFrame + 2 * chry > bottom_y Then
                '現在の頁に軸組図が入らない場合
                startIndex = iline
                cur_y = origin_y
                Return 0
            End If
            ' Distance from the block bottom up to level 0: 3000 mm less two character widths.
            Dim yb As Single = 3000 / prnUnit - 2 * chrx
            'スケールを考慮して印刷用 y 座標を求める
            For iz = 0 To shape.znum - 1
                ' zOrg is zero or negative, so higher levels are drawn higher in the block.
                ys(iz) = zOrg(iz) + cur_y + hFrame - yb
            Next
            If iline <= shape.ynum - 1 Then
                'スケールを考慮して印刷用 x 座標を求める
                For ix = 0 To shape.xnum - 1
                    ' posFrame gives node positions along this line in mm. Row iline covers Y
                    ' lines here and X lines in the branch below.
                    axis(ix) = xs + posFrame(iline, ix) / prnUnit
                Next
                'Y通りを印刷します
                putString1(g, fntGothic, 1, 2, shape.yname(iline) & " 通")
                printFrame(g, x, ys, axis, iline)
            Else
                'スケールを考慮して印刷用 x 座標を求める
                For iy = 0 To shape.ynum - 1
                    axis(iy) = xs + posFrame(iline, iy) / prnUnit
                Next
                'X通りを印刷します
                putString1(g, fntGothic, 1, 2, shape.xname(iline - shape.ynum) & " 通")
                printFrame(g, y, ys, axis, iline)
            End If
            cur_y += hFrame
        Next
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function

    ''' <summary>
    ''' makeFrameData fills frame(ix, iz, k) for this line and returns nmax, the last grid index on
    ''' it. As read here: layer 0 is the beam id, 1 its span count, 2 the wall id, 3 the beam depth
    ''' in mm, 4 and 5 the left and right cantilever beam ids, and 6 and 7 the cantilever result
    ''' ids. Results are added only for items 14 and up.
    ''' </summary>
    Private Sub printFrame(g As Drawing.Graphics, xpos() As Single, ypos() As Single,
                           axis() As Single, target As Integer)
        Dim fnt As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        'targetが属する軸の柱梁要素情報を取得
        Dim frame(11, 4, 7) As Integer
        Dim nmax As Integer = makeFrameData(target, frame)

        'x軸目盛
        Dim r As Double = 0.75 * chrx
        Dim yt As Single = ypos(0) + 2000 / prnUnit
        Dim fntGothic As New System.Drawing.Font(fontGothic, fontSize2)
        ' Y lines are labelled with X-axis names and spans, and X lines with Y-axis names and
        ' spans.
        For i = 0 To nmax
            If target <= shape.ynum - 1 Then
                g.DrawString(shape.xname(i), fntGothic, Brushes.Black, xpos(i) - chrx, yt - chry - r)
                If i < nmax Then prnGuideLine(g, fnt, xpos(i), yt, xpos(i + 1), yt, 0, CStr(shape.xlen(i)))
            Else
                g.DrawString(shape.yname(i), fntGothic, Brushes.Black, xpos(i) - chrx, yt - chry - r)
                If i < nmax Then prnGuideLine(g, fnt, xpos(i), yt, xpos(i + 1), yt, 0, CStr(shape.ylen(i)))
            End If
        Next
        'y軸目盛
        Dim xt As Single = xpos(0) - 2000 / prnUnit
        Dim yg(4) As Single     'グリッド用のy座標
        For iz = 0 To shape.znum - 1
            ' On result items after calculation, level lines move down by half the level's
            ' standard beam depth. For example, 600 mm at 25 mm per unit moves a line down 12
            ' units.
            If curContents < itemFrame Or calc = 0 Then
                yg(iz) = ypos(iz)
            Else
                yg(iz) = ypos(iz) + infoFrame(target).stdBeam(iz) / 2 / prnUnit
            End If
        Next
        For iz = 0 To shape.znum - 1
            ' Drawing items (below 14) dimension the storey by zlen at the raw levels. Result
            ' items use yg and this frame's own height values.
            If curContents < itemFrame Then
                g.DrawString(shape.zname(iz), fntGothic, Brushes.Black, xt + r, ypos(iz) - 0.5 * chry)
                If iz < shape.znum - 1 Then _
                            prnGuideLine(g, fnt, xt, ypos(iz), xt, ypos(iz + 1), 1, CStr(shape.zlen(iz)))
            Else
                g.DrawString(shape.zname(iz), fntGothic, Brushes.Black, xt + r, yg(iz) - 0.5 * chry)
                If iz < shape.znum - 1 Then _
                            prnGuideLine(g, fnt, xt, yg(iz), xt, yg(iz + 1), 1, CStr(infoFrame(target).height(iz)))
            End If
        Next

        '印刷のためのブラシとペンを定義
        Dim backColor As Color = Color.FromArgb(224, 224, 224)
        Dim lineColor As Color = Color.FromArgb(112, 112, 112)
        Dim br As New SolidBrush(backColor)
        Dim p As New Pen(lineColor, pr_line_width)

        '壁と大梁
        For iz = 0 To shape.znum - 1
            For ix = 0 To nmax - 1
                If frame(ix, iz, 0) > 0 And frame(ix, iz, 1) > 0 Then

                    '壁
                    If iz < shape.znum - 1 And frame(ix, iz, 2) > 0 Then   '最上階では壁なし
                        Dim xt1 As Integer = axis(ix)
                        Dim xt2 As Integer = axis(ix + frame(ix, iz, 1))
                        Dim yt1 As Integer = ypos(iz + 1)
                        Dim yt2 As Integer = ypos(iz)
                        ' The depth of the beam above becomes d in page units. infoWallFrame
                        ' returns the number of openings and their rectangles in sep, which has
                        ' room for two.
                        Dim d As Integer = frame(ix, iz + 1, 3) / prnUnit
                        Dim sep(1, 3) As Integer    '開口の座標
                        Dim wNum As Integer = infoWallFrame(frame(ix, iz, 2), xt1, yt1, xt2, yt2, d, prnUnit, sep)
                        '壁をベースカラーの長方形で描く
                        g.FillRectangle(br, xt1, yt1, xt2 - xt1, yt2 - yt1)
                        g.DrawRectangle(p, xt1, yt1, xt2 - xt1, yt2 - yt1)
                        '開口を白い長方形で描く
                        For i = 0 To wNum - 1
                            g.FillRectangle(Brushes.White, sep(i, 0), sep(i, 1), sep(i, 2) - sep(i, 0), sep(i, 3) - sep(i, 1))
                            g.DrawRectangle(p, sep(i, 0), sep(i, 1), sep(i, 2) - sep(i, 0), sep(i, 3) - sep(i, 1))
                        Next
                        If curContents = 2 Then     '軸組図の場合のみ名称表示
                            Dim cx As Single = (xt1 + xt2) / 2
                            Dim cy As Single = (yt1 + yt2) / 2
                            Dim pos As Point = prnPos(listWall(frame(ix, iz, 2)).name, cx, cy, 0)
                            g.DrawString(listWall(frame(ix, iz, 2)).name, fnt, Brushes.Black, pos.X, pos.Y)
                        End If
                    End If
                    ' The beam band hangs below level line iz by its depth from layer 3.
                    prnBeamFrame(g, fnt, axis(ix), axis(ix + frame(ix, iz, 1)), ypos(iz),
                                     frame(ix, iz, 3), frame(ix, iz, 0), backColor, lineColor)
                End If
            Next
            ' A left cantilever can sit only at grid 0 and a right one only at grid nmax. Its
            ' length comes from listBeam's dati(20) and its depth from dati(1).
            If frame(0, iz, 4) > 0 Then
                Dim lenLtail As Single = listBeam(frame(0, iz, 4)).dati(20) / prnUnit
                Dim hL As Integer = listBeam(frame(0, iz, 4)).dati(1)
                prnBeamFrame(g, fnt, axis(0) - lenLtail, axis(0), ypos(iz),
                                 hL, frame(0, iz, 4), backColor, lineColor)
            End If
            If frame(nmax, iz, 5) > 0 Then
                Dim lenRtail As Single = listBeam(frame(nmax, iz, 5)).dati(20) / prnUnit
                Dim hR As Integer = listBeam(frame(nmax, iz, 5)).dati(1)
                prnBeamFrame(g, fnt, axis(nmax), axis(nmax) + lenRtail, ypos(iz),
                                 hR, frame(nmax, iz, 5), backColor, lineColor)
            End If
        Next

        If curContents >= itemFrame Then printFrameResult(g, fnt, axis, yg, target, frame, nmax)    '応力結果を印刷
    End Sub
    ''' <summary>
    ''' For each storey from the top, walks the zones that zoneInfo and getOneZone report along the
    ''' line. info(1) is the zone length in mm, info(2) is 1 for a beam or 2 for a wall, info(4) the
    ''' wall-column id, and info(5) and info(6) the upper and lower beam ids. xpos are node
    ''' positions; ypos are the shifted level lines.
    ''' </summary>
    Private Sub printFrameResult(g As Drawing.Graphics, fnt As System.Drawing.Font, xpos() As Single,
                                 ypos() As Single, target As Integer, frame(,,) As Integer,
                                 nmax As Integer)
        Dim pa As New System.Drawing.Pen(System.Drawing.Color.Black, pr_line_width)
        Dim br As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        Dim x0, x1, x2, y0, y10, y11 As Single
        Dim xt As Single = 0.3 * chrx  '耐力壁の線の1/2幅
        Dim s(3) As String
        Dim r As Single = 0.4 * chrx '文字の間隔
        For iz = shape.znum - 2 To 0 Step -1
            ' A storey whose zone count is 0 draws nothing for this line.
            If zoneInfo(target, iz, 0) = 0 Then Continue For   '取り合い要素なし
            If curContents = itemFrame Then
                '各区間の寸法を表示
                y0 = ypos(iz + 1) + 0.7 * (ypos(iz) - ypos(iz + 1))
                x1 = xpos(0)
                For i = 1 To zoneInfo(target, iz, 0)
                    Dim info() As Integer = getOneZone(target, iz, i)
                    x2 = x1 + info(1) / prnUnit
                    prnGuideLine2(g, fnt, x1, y0, x2, y0, 0, CStr(info(1)))
                    x1 = x2
                Next
            End If

            x1 = xpos(0)
            y10 = ypos(iz + 1)
            y11 = ypos(iz)
            For i = 1 To zoneInfo(target, iz, 0)
                Dim info() As Integer = getOneZone(target, iz, i)
                x2 = x1 + info(1) / prnUnit
                ' Beams are drawn as thin lines at the upper level. Storey 0 also draws its
                ' foundation beam at the lower level.
                If info(2) = 1 Then         '梁を線で表示. 1階は下端の梁も表示
                    g.DrawLine(pa, x1, y10, x2, y10)
                    If iz = 0 Then g.DrawLine(pa, x1, y11, x2, y11)
                    If curContents = itemFrame Then
                        prnReverse(g, CStr(info(5)), (x1 + x2) / 2, y10, 0)  '識別番号
                        If iz = 0 Then prnReverse(g, CStr(info(6)), (x1 + x2) / 2, y11, 0)  '1階のみ下端の識別番号
                    ElseIf curContents = itemCmq Or curContents = itemML Then   'Cmq M
                        ' Each case reads five values: left end, right end, centre, and two end
                        ' shears. For example, item 16 reads resf(5) to resf(9), and only the
                        ' larger end shear is shown, in brackets after the centre value.
                        Dim resfBase As Integer = If(curContents = itemCmq, 0, 5)    '荷重項 resf(0..4), 常時 resf(5..9)
                        For kk = 0 To 2
                            s(kk) = listWallBeam(info(5)).resf(resfBase + kk).ToString("0.0")
                        Next
                        Dim maxShear As Double = Math.Max(listWallBeam(info(5)).resf(resfBase + 3), listWallBeam(info(5)).resf(resfBase + 4))
                        s(2) &= " ( " & maxShear.ToString("0.0") & " )"
                        Dim pos1 As Point = prnPos(s(0), x1, y10, 0, 1)
                        g.DrawString(s(0), fnt, Brushes.Black, pos1.X + r, pos1.Y - chry - r)
                        Dim pos2 As Point = prnPos(s(1), x2, y10, 0, 2)
                        g.DrawString(s(1), fnt, Brushes.Black, pos2.X - r, pos2.Y - chry - r)
                        Dim pc As Point = prnPos(s(2), (x1 + x2) / 2, y10, 0)
                        g.DrawString(s(2), fnt, Brushes.Black, pc.X, pc.Y + r)
                        If iz = 0 Then      '下端の梁
                            For k = 0 To 2
                                ' The foundation beam's values are printed as absolute values.
                                s(k) = Math.Abs(listWallBeam(info(6)).resf(resfBase + k)).ToString("0.0")
                            Next
                            maxShear = Math.Max(listWallBeam(info(6)).resf(resfBase + 3), listWallBeam(info(6)).resf(resfBase + 4))
                            s(2) &= " ( " & Math.Abs(maxShear).ToString("0.0") & " )"
                            Dim pos1m As Point = prnPos(s(0), x1, y11, 0, 1)
                            Dim pos2m As Point = prnPos(s(1), x2, y11, 0, 2)
                            Dim posm As Point = prnPos(s(2), (x1 + x2) / 2, y11, 0)
                            ' If the larger foundation shear is at least -0.01, labels go above
                            ' the line with the centre value below. A more negative value swaps
                            ' every label to the other side.
                            If maxShear > -0.01 Then
                                g.DrawString(s(0), fnt, Brushes.Black, pos1m.X + r, pos1m.Y - chry - r)
                                g.DrawString(s(1), fnt, Brushes.Black, pos2m.X - r, pos2m.Y - chry - r)
                                g.DrawString(s(2), fnt, Brushes.Black, posm.X, posm.Y + r)
                            Else
                                g.DrawString(s(0), fnt, Brushes.Black, pos1m.X + r, pos1m.Y + r)
                                g.DrawString(s(1), fnt, Brushes.Black, pos2m.X - r, pos2m.Y + r)
                                g.DrawString(s(2), fnt, Brushes.Black, posm.X, posm.Y - chry - r)
                            End If
                        End If
                    ElseIf curContents = itemMS And iz > 0 Then    '積雪時
                        If listWallBeam(info(5)).dati(13) > 0 Then
                            For k = 0 To 2
                                s(k) = listWallBeam(info(5)).resf(27 + k).ToString("0.0")
                            Next
                            Dim maxShear As Double = Math.Max(listWallBeam(info(5)).resf(30), listWallBeam(info(5)).resf(31))
                            s(2) &= " ( " & maxShear.ToString("0.0") & " )"
                            Dim pos1 As Point = prnPos(s(0), x1, y10, 0, 1)
                            g.DrawString(s(0), fnt, Brushes.Black, pos1.X + r, pos1.Y - chry - r)
                            Dim pos2 As Point = prnPos(s(1), x2, y10, 0, 2)
                            g.DrawString(s(1), fnt, Brushes.Black, pos2.X - r, pos2.Y - chry - r)
                            Dim pc As Point = prnPos(s(2), (x1 + x2) / 2, y10, 0)
                            g.DrawString(s(2), fnt, Brushes.Black, pc.X, pc.Y + r)
                        End If
                    ElseIf curContents = itemME Then   '地震時
                        ' The seismic labels and diagram extend past the zone ends by dati(6) and
                        ' dati(7) mm, reaching the ends the beam is taken to span.
                        Dim d1 As Single = x1 - listWallBeam(info(5)).dati(6) / prnUnit
                        Dim d2 As Single = x2 + listWallBeam(info(5)).dati(7) / prnUnit
                        For k = 0 To 2
                            s(k) = listWallBeam(info(5)).resf(10 + k).ToString("0.0")
                        Next
                        Dim pos1 As Point = prnPos(s(0), d1, y10, 0, 1)
                        g.DrawString(s(0), fnt, Brushes.Black, pos1.X + r, pos1.Y + r)
                        Dim pos2 As Point = prnPos(s(1), d2, y10, 0, 2)
                        g.DrawString(s(1), fnt, Brushes.Black, pos2.X - r, pos2.Y - chry - r)
                        Dim pc As Point = prnPos(s(2), (d1 + d2) / 2, y10, 0)
                        g.DrawString(s(2), fnt, Brushes.Black, pc.X, pc.Y - chry - r)
                        ' Drawn from the end moments resf(10) and resf(11), and scaled against
                        ' shape.moment in prnMomentCurve.
                        prnMomentCurve(g, d1, y10, d2, y10, 0, listWallBeam(info(5)).resf(10), listWallBeam(info(5)).resf(11))
                        If iz = 0 Then      '下端の梁
                            For k = 0 To 2
                                s(k) = listWallBeam(info(6)).resf(10 + k).ToString("0.0")
                            Next
                            pos1 = prnPos(s(0), d1, y11, 0, 1)
                            g.DrawString(s(0), fnt, Brushes.Black, pos1.X + r, pos1.Y + r)
                            pos2 = prnPos(s(1), d2, y11, 0, 2)
                            g.DrawString(s(1), fnt, Brushes.Black, pos2.X - r, pos2.Y - chry - r)
                            pc = prnPos(s(2), (d1 + d2) / 2, y11, 0)
                            g.DrawString(s(2), fnt, Brushes.Black, pc.X, pc.Y - chry - r)
                            prnMomentCurve(g, d1, y11, d2, y11, 0, listWallBeam(info(6)).resf(10), listWallBeam(info(6)).resf(11))
                        End If
                    End If
                ElseIf info(2) = 2 Then '耐力壁を表示
                    ' A wall is drawn as a black strip 0.6 chrx wide along its centreline,
                    ' spanning the full storey.
                    x0 = (x1 + x2) / 2
                    '壁の中心線を塗る
                    g.FillRectangle(br, x0 - xt, y10, 2 * xt, y11 - y10)
                    ' Stubs from the wall centre to the zone edge join the wall to a neighbouring
                    ' beam, at the upper level and also at the lower level on storey 0.
                    If i > 1 Then
                        Dim info2() As Integer = getOneZone(target, iz, i - 1)
                        If info2(2) = 1 Then    '前が梁の場合
                            g.FillRectangle(br, x1, y10 - xt, x0 - x1, 2 * xt)
                            If iz = 0 Then g.FillRectangle(br, x1, y11 - xt, x0 - x1, 2 * xt)
                        End If
                    End If
                    If i < zoneInfo(target, iz, 0) Then
                        Dim info2() As Integer = getOneZone(target, iz, i + 1)
                        If info2(2) = 1 Then     '後が梁の場合
                            g.FillRectangle(br, x0, y10 - xt, x2 - x0, 2 * xt)
                            If iz = 0 Then g.FillRectangle(br, x0, y11 - xt, x2 - x0, 2 * xt)
                        End If
                    End If
                    If curContents = itemFrame Then
                        prnReverse(g, CStr(info(4)), x0, y10 + 0.4 * (y11 - y10), 1)
                    ElseIf curContents = itemML Then      '軸力
                        s(0) = listWallCol(info(4)).resf(0).ToString("0.0")
                        g.DrawString(s(0), fnt, Brushes.Black, x0 + r, (y10 + y11) / 2 - chrx)
                    ElseIf curContents = itemME Then        'せん断力, 曲げモーメント, 軸力
                        ' resf(2) is printed beside the middle, resf(3) rotated near the top and
                        ' resf(4) near the bottom. resf(6) is added below with C when positive or
                        ' T otherwise, and omitted when its size is 0.1 or less.
                        For k = 0 To 2
                            s(k) = listWallCol(info(4)).resf(2 + k).ToString("0.0")
                        Next
                        Dim rr As Single = 0.8 * chrx
                        Dim pos As Point = prnPos(s(1), x0, y10, 1, 2)
                        putRotate90(g, s(1), fnt, pos.X, pos.Y + rr)
                        pos = prnPos(s(2), x0, y11, 1, 1)
                        putRotate90(g, s(2), fnt, pos.X + chry + rr, pos.Y - rr)

                        g.DrawString(s(0), fnt, Brushes.Black, x0 + rr, (y10 + y11) / 2 - chry)
                        If Math.Abs(listWallCol(info(4)).resf(6)) > 0.1 Then
                            If listWallCol(info(4)).resf(6) > 0 Then _
                                s(3) = listWallCol(info(4)).resf(6).ToString("0.0") & "C" Else _
                                s(3) = (-listWallCol(info(4)).resf(6).ToString("0.0")) & "T"
                            g.DrawString(s(3), fnt, Brushes.Black, x0 + rr, (y10 + y11) / 2 + r)
                        End If
                        ' The wall's diagram is drawn from its two end moments resf(3) and
                        ' resf(4).
                        prnMomentCurve(g, x0, y10, x0, y11, 1, listWallCol(info(4)).resf(3), listWallCol(info(4)).resf(4))
                    End If
                End If
                x1 = x2
            Next
        Next

        ' On item 16, each cantilever shows its first result value above the level and its second
        ' in brackets below. The left one aligns to its right end at grid 0, and the right one
        ' starts at grid nmax.
        If curContents = itemML Then
            '片持梁の結果を印刷
            For iz = 0 To shape.znum - 1
                y10 = ypos(iz)
                If frame(0, iz, 6) > 0 Then
                    For i = 0 To 1
                        s(i) = listCantiBeam(frame(0, iz, 6)).resf(i).ToString("0.0")
                    Next
                    Dim pos As Point = prnPos(s(0), xpos(0), y10, 0, 2)
                    g.DrawString(s(0), fnt, Brushes.Black, pos.X - r, pos.Y - chry - r)
                    s(1) = "( " & s(1) & " )"
                    Dim pos1 As Point = prnPos(s(1), xpos(0), y10, 0, 2)
                    g.DrawString(s(1), fnt, Brushes.Black, pos1.X, pos1.Y + r)
                End If
                If frame(nmax, iz, 7) > 0 Then
                    For i = 0 To 1
                        s(i) = listCantiBeam(frame(nmax, iz, 7)).resf(i).ToString("0.0")
                    Next
                    g.DrawString(s(0), fnt, Brushes.Black, xpos(nmax) + r, y10 - chry - r)
                    s(1) = "( " & s(1) & " )"
                    g.DrawString(s(1), fnt, Brushes.Black, xpos(nmax), y10 + r)
                End If
            Next
        End If
    End Sub
    '大梁の印刷
    Private Sub prnBeamFrame(g As Drawing.Graphics, fnt As System.Drawing.Font,
                             x1 As Single, x2 As Single, y As Single,
                             d As Integer, index As Integer, fillColor As Color, edgeColor As Color)
        Dim b As Single = d / prnUnit
        Dim br As New System.Drawing.SolidBrush(fillColor)
        g.FillRectangle(br, x1, y, x2 - x1, b)
        Dim p As New System.Drawing.Pen(edgeColor, pr_line_width)
        g.DrawRectangle(p, x1, y, x2 - x1, b)

        If curContents = 2 Then     '軸組図の場合のみ名称表示
            Dim r As Double = 0.75 * chrx
            Dim cx As Single = (x1 + x2) / 2
            Dim pos As Point = prnPos(listBeam(index).name, cx, y, 0)
            g.DrawString(listBeam(index).name, fnt, Brushes.Black, pos.X, pos.Y - chry - r)
        End If
    End Sub

    ''' <summary>
    ''' Draws one elevation on the screen canvas with the report's own drawing (printFrame). unit
    ''' is the canvas scale in mm per pixel; xpos holds the axis ticks, ypos the level lines and
    ''' axis the nodes along the frame line, all in pixels. item is the report item: 2 軸組図, 14
    ''' to 18 the result items, and any higher number the result model lines alone. done is
    ''' calcDone.
    ''' </summary>
    Public Sub drawFrameView(g As Drawing.Graphics, unit As Single, xpos() As Single, ypos() As Single,
                             axis() As Single, target As Integer, item As Integer, done As Integer)
        Dim fnt As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        ' Overwrites chry, chrx, line_h, pr_line_width, prnUnit, curContents and calc, which a
        ' print run also uses. initPrint and setPrnContents set them again for printing.
        chry = fnt.GetHeight(g)
        chrx = chry / 2
        line_h = 1.5 * chry
        pr_line_width = 0.3
        prnUnit = unit
        ' curContents picks which branches printFrame and printFrameResult take: 2 adds names, and
        ' 14 and up adds results.
        curContents = item
        calc = done
        printFrame(g, xpos, ypos, axis, target)
    End Sub

    ''' <summary>
    ''' Draws only the seismic moment diagrams of item 18 (prnMomentCurve) on an elevation that
    ''' drawFrameView has drawn with the result model lines. sign is 1 for the positive direction
    ''' of the seismic force and -1 for the negative one, which mirrors every diagram.
    ''' </summary>
    Public Sub drawMomentView(g As Drawing.Graphics, xpos() As Single, ypos() As Single, target As Integer, sign As Integer)
        Dim yg(4) As Single
        For iz = 0 To shape.znum - 1
            yg(iz) = ypos(iz) + infoFrame(target).stdBeam(iz) / 2 / prnUnit
        Next
        For iz = shape.znum - 2 To 0 Step -1
            Dim x1 As Single = xpos(0)
            For i = 1 To zoneInfo(target, iz, 0)
                Dim info() As Integer = getOneZone(target, iz, i)
                Dim x2 As Single = x1 + info(1) / prnUnit
                If info(2) = 1 Then         '梁. 1階は下端の梁も
                    ' Storey 0 draws both its upper (id in info(5)) and foundation (id in info(6))
                    ' beams. The end extensions always come from the upper beam's dati(6) and
                    ' dati(7).
                    For Each k As Integer In If(iz = 0, {5, 6}, {5})
                        Dim y As Single = If(k = 5, yg(iz + 1), yg(iz))
                        Dim d1 As Single = x1 - listWallBeam(info(5)).dati(6) / prnUnit
                        Dim d2 As Single = x2 + listWallBeam(info(5)).dati(7) / prnUnit
                        ' Multiplying both ends by sign flips the diagram to the other side of the
                        ' member.
                        prnMomentCurve(g, d1, y, d2, y, 0, sign * listWallBeam(info(k)).resf(10), sign * listWallBeam(info(k)).resf(11))
                    Next
                ElseIf info(2) = 2 Then     '耐力壁
                    Dim x0 As Single = (x1 + x2) / 2
                    prnMomentCurve(g, x0, yg(iz + 1), x0, yg(iz), 1, sign * listWallCol(info(4)).resf(3), sign * listWallCol(info(4)).resf(4))
                End If
                x1 = x2
            Next
        Next
    End Sub
#End Region
#Region "リスト出力"
    ''' <summary>
    ''' Entry 0 is never printed, so the loop starts at startIndex + 1. A break stores i - 1: for
    ''' example, running out of room at entry 5 stores 4, and the next page starts at 5 again.
    ''' </summary>
    Private Function pageLoadList(g As Drawing.Graphics) As Integer
        For i = startIndex + 1 To listLoad.Count - 1
            ' One entry takes up to ten rows: name, five dead loads, their total, two live-load
            ' rows and the snow row.
            If cur_y + 10 * line_h > bottom_y Then
                startIndex = i - 1      '次ページはこの荷重から
                cur_y = origin_y
                Return 0
            End If
            printLoadList(g, i)
        Next
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function

    ''' <summary>
    ''' Dead-load rows stop at the first zero among dati(0) to dati(4). Loads are stored at 1000
    ''' times the kN/m2 value: for example, 6000 prints as "  6.00", right-aligned to six
    ''' characters.
    ''' </summary>
    Private Sub printLoadList(g As Drawing.Graphics, index As Integer)
        Dim fntGothic As System.Drawing.Font = New System.Drawing.Font(fontGothic, fontSize2)
        Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        cur_y += line_h
        putString1(g, fntGothic, 0, 0, listLoad(index).name)
        '固定荷重
        Dim s(1) As String
        For i = 0 To 4
            If listLoad(index).dati(i) = 0 Then Exit For
            '固定荷重
            s(0) = listLoad(index).loadName(i)
            s(1) = addSpace((0.001 * listLoad(index).dati(i)).ToString("0.00"), 6)
            cur_y += line_h
            putString1(g, fntMincho, 0, 2, s(0))
            putString1(g, fntMincho, 0, 26, s(1))
        Next
        '固定荷重の合計
        cur_y += line_h
        s(0) = "固定荷重の合計"
        s(1) = addSpace((0.001 * listLoad(index).total(0)).ToString("0.00"), 6)
        putString1(g, fntMincho, 0, 2, s(0))
        putString1(g, fntMincho, 0, 26, s(1))
        putString1(g, fntMincho, 0, 33, "kN/m2")
        '大梁用積載 地震力用積載
        For i = 0 To 1
            cur_y += line_h
            s(0) = If(i = 0, "積載荷重  大梁用", "積載荷重  地震力用")
            s(1) = addSpace((0.001 * listLoad(index).dati(5 + i)).ToString("0.00"), 6)
            putString1(g, fntMincho, 0, 2, s(0))
            putString1(g, fntMincho, 0, 26, s(1))
            s(0) = "→   合計荷重"
            s(1) = addSpace((0.001 * listLoad(index).total(1 + i)).ToString("0.00"), 6)
            putString1(g, fntMincho, 0, 35, s(0))
            putString1(g, fntMincho, 0, 48, s(1))
            putString1(g, fntMincho, 0, 55, "kN/m2")
        Next
        '積雪荷重
        s(0) = "積雪荷重 "
        s(0) &= If(listLoad(index).dati(7) = 0, "なし", "あり")
        ' The slab thickness used for the standard-thickness calculation is shown only when slabs
        ' are in automatic mode and the load gives a positive value.
        If shape.dati(2) = 0 And listLoad(index).dati(8) > 0 Then
            s(1) = ".  スラブ厚 ( 標準スラブ厚計算用 ) " & listLoad(index).dati(8) & " mm"
        Else
            s(1) = ""
        End If
        cur_y += line_h
        putString1(g, fntMincho, 0, 2, s(0) & s(1))
    End Sub

    Private Function pageBeamList(g As Drawing.Graphics) As Integer
        ' The names are sorted only on the item's first page. Later pages index the same strData,
        ' so rows keep their order across page breaks.
        If startIndex = 0 Then strData = sortBeamName()
        For i = startIndex To strData.Count - 1
            ' A beam uses six rows; the check asks for eight.
            If cur_y + 8 * line_h > bottom_y Then
                startIndex = i
                cur_y = origin_y
                Return 0
            End If
            printBeamList(g, findBeamName(strData(i)))
        Next
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function

    ''' <summary>
    ''' Reads listBeam dati as follows: 0 and 1 are B and D; 2 is the main bar code; 3 + 4i + 2j is
    ''' the bar count and 4 + 4i + 2j the second-row count; 15 to 17 are the stirrup bar, count and
    ''' pitch; 18 marks the same bars everywhere; 20 is the cantilever length. For example, centre
    ''' bottom (i = 1, j = 1) reads dati(9) and dati(10).
    ''' </summary>
    Private Sub printBeamList(g As Drawing.Graphics, index As Integer)
        Dim fntGothic As System.Drawing.Font = New System.Drawing.Font(fontGothic, fontSize2)
        Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        Dim s(2) As String
        cur_y += line_h
        putString1(g, fntGothic, 0, 0, listBeam(index).name)
        '断面
        s(0) = "断面 B x D = " & listBeam(index).dati(0) & " x "
        s(0) &= listBeam(index).dati(1) & " mm"
        If listBeam(index).type > 0 Then
            s(0) &= "  片持梁  L = " & listBeam(index).dati(20) & " mm"
        End If
        cur_y += line_h
        putString1(g, fntMincho, 0, 2, s(0) & "  " & s(1))
        cur_y += line_h
        putString1(g, fntMincho, 0, 14, "左端")
        putString1(g, fntMincho, 0, 26, "中央")
        putString1(g, fntMincho, 0, 38, "右端")
        '端部・中央 , 上端・下端 1本筋の場合 複数本の場合ともにまとめる
        For j As Integer = 0 To 1
            For i As Integer = 0 To 2   '左端 中央 右端
                ' With dati(18) positive, the centre and right columns copy the left-end text, so
                ' only dati(3) to dati(6) are read.
                If i > 0 And listBeam(index).dati(18) > 0 Then  '中央・右端は左端と同じ
                    s(i) = s(0)
                Else
                    s(i) = CStr(listBeam(index).dati(3 + 4 * i + 2 * j))
                    ' A second-row count, when present, is appended after a slash. For example, 4
                    ' and 2 give "4/2-D16".
                    If listBeam(index).dati(4 + 4 * i + 2 * j) > 0 Then s(i) &= "/" & CStr(listBeam(index).dati(4 + 4 * i + 2 * j))
                    ' The bar code is offset by one into barName, so code 0 prints D13.
                    s(i) &= "-" & barName(listBeam(index).dati(2) + 1)
                End If
            Next
            cur_y += line_h
            If j = 0 Then
                putString1(g, fntMincho, 0, 2, "主筋")
                putString1(g, fntMincho, 0, 7, "上端")
            Else
                putString1(g, fntMincho, 0, 7, "下端")
            End If
            For i As Integer = 0 To 2   '左端 中央 右端
                putString1(g, fntMincho, 0, 14 + i * 12, s(i))
            Next
        Next

        'ST.
        s(0) = "ST.  " & listBeam(index).dati(16) & "-" & barName(listBeam(index).dati(15))
        s(0) &= "@" & listBeam(index).dati(17)
        cur_y += line_h
        putString1(g, fntMincho, 0, 2, s(0))
    End Sub

    ''' <summary>
    ''' On its first page the item also draws the two opening-dimension diagrams and moves cur_y
    ''' down 28 character widths to clear them. Later pages go straight to the wall rows.
    ''' </summary>
    Private Function pageWallList(g As Drawing.Graphics) As Integer
        If startIndex = 0 Then
            strData = sortWallName()
            '開口寸法パターン図を印刷
            Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
            cur_y += line_h
            putString1(g, fntMincho, 0, 0, "開口寸法")
            putString1(g, fntMincho, 0, 15, "1開口・2開口")
            shapeWallOpen(g, fntMincho, origin_x + 15 * chrx, cur_y + 2 * chry, 0)
            putString1(g, fntMincho, 0, 60, "その他 ( H2 は上階梁下面からの距離 )")
            shapeWallOpen(g, fntMincho, origin_x + 60 * chrx, cur_y + 2 * chry, 1)
            cur_y += 28 * chrx
        End If
        For i = startIndex To strData.Count - 1
            ' A wall uses four rows; the check asks for five.
            If cur_y + 5 * line_h > bottom_y Then
                startIndex = i
                cur_y = origin_y
                Return 0
            End If
            printWallList(g, findWallName(strData(i)))
        Next
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function

    ''' <summary>
    ''' Reads listWall dati as follows: 0 is the opening type (0 none, 1 one opening, 2 two, other);
    ''' 1 onward are the dimensions; 9 the thickness; 10 to 12 the wall bars; 13 and 14 the bending
    ''' bars. The dimension names are taken from the same list per type, in dati order.
    ''' </summary>
    Private Sub printWallList(g As Drawing.Graphics, index As Integer)
        Dim fntGothic As System.Drawing.Font = New System.Drawing.Font(fontGothic, fontSize2)
        Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        Dim s(2) As String
        cur_y += line_h
        putString1(g, fntGothic, 0, 0, listWall(index).name)
        '壁厚
        s(0) = "壁厚  " & listWall(index).dati(9) & " mm"
        cur_y += line_h
        putString1(g, fntMincho, 0, 2, s(0))
        '開口
        s(0) = "開口寸法 "
        s(1) = ""
        Select Case listWall(index).dati(0)
            Case 0
                s(0) &= "( 開口なし )"
            Case 1
                Dim kwaku() As String = {"X1", "Y1", "W1", "H1"}
                s(0) &= "1開口"
                For i = 0 To kwaku.Count - 1
                    s(1) &= " " & kwaku(i) & " = " & listWall(index).dati(1 + i)
                    ' Commas separate the values and " mm" follows the last one. For example, one
                    ' opening prints " X1 = 500, Y1 = 800, W1 = 900, H1 = 1200 mm".
                    If i < kwaku.Count - 1 Then s(1) &= "," Else s(1) &= " mm"
                Next
            Case 2
                Dim kwaku() As String = {"X1", "Y1", "W1", "H1", "X2", "Y2", "W2", "H2"}
                s(0) &= "2開口"
                For i = 0 To kwaku.Count - 1
                    s(1) &= " " & kwaku(i) & " = " & listWall(index).dati(1 + i)
                    If i < kwaku.Count - 1 Then s(1) &= "," Else s(1) &= " mm"
                Next
            Case Else
                Dim kwaku() As String = {"L1", "L2", "H1", "H2"}
                s(0) &= "その他"
                For i = 0 To kwaku.Count - 1
                    s(1) &= " " & kwaku(i) & " = " & listWall(index).dati(1 + i)
                    If i < kwaku.Count - 1 Then s(1) &= "," Else s(1) &= " mm"
                Next
        End Select
        cur_y += line_h
        putString1(g, fntMincho, 0, 2, s(0) & s(1))
        '壁筋
        s(0) = "壁筋 " & listWall(index).dati(10) + 1 & "-" & barName(listWall(index).dati(11))
        s(0) &= "@" & listWall(index).dati(12)
        ' Bending bars read dati(14), offset by one into barName.
        s(1) = "曲げ補強筋 " & listWall(index).dati(13) & "-" & barName(listWall(index).dati(14) + 1)
        cur_y += line_h
        putString1(g, fntMincho, 0, 2, s(0) & "  " & s(1))
    End Sub

    '壁開口寸法のイメージを示す
    'pattern = 0 : 1開口・2開口, 1 : その他
    Private Sub shapeWallOpen(g As Drawing.Graphics, fnt As System.Drawing.Font,
                              x1 As Single, y1 As Single, pattern As Integer)
        Dim brW As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(224, 224, 224))    '薄いベースカラー
        Const w = 40
        Const h = 25
        Dim x2 = x1 + w * chrx   '壁イメージの枠の右下隅座標
        Dim y2 = y1 + h * chrx
        g.FillRectangle(brW, x1, y1, x2 - x1, y2 - y1)
        If pattern = 0 Then
            '1つの壁に2つの開口
            '左上, 右下隅座標 tL : Top Left,...
            Dim tL() As Single = {x1 + 5 * chrx, y1 + 10 * chrx}
            Dim bR() As Single = {x1 + 15 * chrx, y1 + 15 * chrx}
            Dim tL2() As Single = {x1 + 25 * chrx, y1 + 7 * chrx}
            Dim bR2() As Single = {x1 + 30 * chrx, y1 + 20 * chrx}
            g.FillRectangle(Brushes.White, tL(0), tL(1), bR(0) - tL(0), bR(1) - tL(1))
            g.FillRectangle(Brushes.White, tL2(0), tL2(1), bR2(0) - tL2(0), bR2(1) - tL2(1))
            prnGuideLine2(g, fnt, x1, y2 - 5 * chrx, tL(0), y2 - 5 * chrx, 0, "X1")
            prnGuideLine2(g, fnt, tL(0), y2 - 5 * chrx, bR(0), y2 - 5 * chrx, 0, "W1")
            prnGuideLine2(g, fnt, bR(0) + 3 * chrx, y2, bR(0) + 3 * chrx, bR(1), 1, "Y1")
            prnGuideLine2(g, fnt, bR(0) + 3 * chrx, bR(1), bR(0) + 3 * chrx, tL(1), 1, "H1")

            prnGuideLine2(g, fnt, bR(0), y1 + 4 * chrx, tL2(0), y1 + 4 * chrx, 0, "X2")
            prnGuideLine2(g, fnt, tL2(0), y1 + 4 * chrx, bR2(0), y1 + 4 * chrx, 0, "W2")
            prnGuideLine2(g, fnt, bR2(0) + 3 * chrx, y2, bR2(0) + 3 * chrx, bR2(1), 1, "Y2")
            prnGuideLine2(g, fnt, bR2(0) + 3 * chrx, bR2(1), bR2(0) + 3 * chrx, tL2(1), 1, "H2")
        Else
            '左右の壁長と上下の壁高さを表示
            Dim xw1 = x1 + 8 * chrx
            Dim xw2 = x2 - 8 * chrx
            Dim yw1 = y1 + 5 * chrx
            Dim yw2 = y2 - 5 * chrx
            g.FillRectangle(Brushes.White, xw1, yw1, xw2 - xw1, yw2 - yw1)
            prnGuideLine2(g, fnt, x1, y2 - 10 * chrx, xw1, y2 - 10 * chrx, 0, "L1")
            prnGuideLine2(g, fnt, xw2, y2 - 10 * chrx, x2, y2 - 10 * chrx, 0, "L2")

            prnGuideLine2(g, fnt, xw1 + 5 * chrx, yw2, xw1 + 5 * chrx, y2, 1, "H1")
            prnGuideLine2(g, fnt, xw1 + 5 * chrx, yw1, xw1 + 5 * chrx, y1, 1, "H2")
        End If
    End Sub

    ''' <summary>
    ''' The column header is printed on every page of this item, because it sits outside the
    ''' startIndex = 0 branch. Each slab then takes one row.
    ''' </summary>
    Private Function pageSlabList(g As Drawing.Graphics) As Integer
        If startIndex = 0 Then strData = sortSlabName()
        Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        cur_y += line_h
        putString1(g, fntMincho, 0, 0, "スラブ名称")
        putString1(g, fntMincho, 0, 16, "床荷重名称")
        For i = startIndex To strData.Count - 1
            If cur_y + 2 * line_h > bottom_y Then
                startIndex = i
                cur_y = origin_y
                Return 0
            End If
            Dim index As Integer = findSlabName(strData(i))
            cur_y += line_h
            putString1(g, fntMincho, 0, 2, listSlab(index).name)
            ' The load name is printed two columns right of its header.
            putString1(g, fntMincho, 0, 16 + 2, listLoad(listSlab(index).loadIndex).name)
        Next
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function

    Private Function pageSubBeamList(g As Drawing.Graphics) As Integer
        If startIndex = 0 Then strData = sortSubBeamName()
        For i = startIndex To strData.Count - 1
            ' A sub-beam uses three rows; the check asks for four.
            If cur_y + 4 * line_h > bottom_y Then
                startIndex = i
                cur_y = origin_y
                Return 0
            End If
            printSubBeamList(g, findSubBeamName(strData(i)))
        Next
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function
    ''' <summary>
    ''' dati(2) flags a wall on the beam, and dati(3) to dati(5) give its thickness, length and
    ''' start offset. prnSlabSet draws the same wall from dati(4) and dati(5).
    ''' </summary>
    Private Sub printSubBeamList(g As Drawing.Graphics, index As Integer)
        Dim fntGothic As System.Drawing.Font = New System.Drawing.Font(fontGothic, fontSize2)
        Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        Dim s(1) As String
        cur_y += line_h
        putString1(g, fntGothic, 0, 0, listSubBeam(index).name)
        '断面
        s(0) = "断面 B x D = " & listSubBeam(index).dati(0) & " x "
        s(0) &= listSubBeam(index).dati(1) & " mm"
        cur_y += line_h
        putString1(g, fntMincho, 0, 2, s(0))
        '梁上部の壁
        s(0) = "梁上部の壁"
        If listSubBeam(index).dati(2) = 0 Then
            s(1) = "なし"
        Else
            s(1) = "壁厚 " & listSubBeam(index).dati(3) & " mm"
            s(1) &= ", 壁長 " & listSubBeam(index).dati(4) & " mm"
            s(1) &= ", 梁始端から壁始端までの距離 " & listSubBeam(index).dati(5) & " mm"
        End If
        cur_y += line_h
        putString1(g, fntMincho, 0, 2, s(0) & "  " & s(1))
    End Sub

    ''' <summary>
    ''' Same resume scheme as the other sorted lists. A slab set uses at most four rows.
    ''' </summary>
    Private Function pageSlabSetList(g As Drawing.Graphics) As Integer
        If startIndex = 0 Then strData = sortSlabSetName()
        For i = startIndex To strData.Count - 1
            If cur_y + 5 * line_h > bottom_y Then
                startIndex = i
                cur_y = origin_y
                Return 0
            End If
            printSlabSetList(g, findSlabSetName(strData(i)))
        Next
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function

    ''' <summary>
    ''' Reads dati(0) to dati(12) into a as follows: a(0) is the layout (0 none, 5 cantilever, 1 or
    ''' 2 x-direction, other values y-direction); a(1) the secondary beam (0 none, 1 or 2 which
    ''' half); a(2) and a(3) offsets in mm; a(4) to a(6) slab ids; a(7) and a(8) sub-beam ids.
    ''' </summary>
    Private Sub printSlabSetList(g As Drawing.Graphics, index As Integer)
        Dim fntGothic As System.Drawing.Font = New System.Drawing.Font(fontGothic, fontSize2)
        Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)

        'データ名
        cur_y += line_h
        putString1(g, fntGothic, 0, 0, listSlabSet(index).name)

        Dim a(12) As Integer    '作業用データ
        For i = 0 To 12
            a(i) = listSlabSet(index).dati(i)
        Next

        'スラブ名
        Dim slabName(2) As String
        For i = 0 To 2
            ' A slab position with no id prints "-", while a missing sub-beam prints as an empty
            ' name.
            slabName(i) = "-"
        Next
        Dim sbName(1) As String
        sbName(0) = ""
        sbName(1) = ""

        For i = 0 To 2
            If a(4 + i) > 0 Then slabName(i) = listSlab(a(4 + i)).name
        Next

        For i = 0 To 1
            If a(7 + i) > 0 Then sbName(i) = listSubBeam(a(7 + i)).name
        Next

        'スラブ
        '分割
        Dim s(1) As String
        Select Case a(0)
            Case 0
                s(0) = "小梁なし"
                s(1) = "スラブ : " & slabName(0)
                cur_y += line_h
                putString1(g, fntMincho, 0, 2, s(0) & "  " & s(1))
                Exit Sub
            Case 5
                '片持床
                s(0) = "片持床"
                s(1) = "スラブ : " & slabName(0) & "  先端小梁 : " & sbName(0)
                cur_y += line_h
                putString1(g, fntMincho, 0, 2, s(0) & "  " & s(1))
                Exit Sub
            Case 1, 2       'X方向小梁
                s(0) = "X方向小梁 : " & sbName(0)
                If a(0) = 1 Then
                    s(1) = "等分割"
                Else
                    s(1) = "不等分割 ( 下辺大梁からの距離 " & a(2) & " mm )"
                End If
                cur_y += line_h
                putString1(g, fntMincho, 0, 2, s(0) & "  " & s(1))
                s(0) = "2次小梁 : "
                If a(1) = 0 Then
                    s(1) = "なし"
                Else
                    s(1) = sbName(1)
                    s(1) &= " ( 左辺大梁からの距離 " & a(3) & " mm )"
                End If
                cur_y += line_h
                putString1(g, fntMincho, 0, 2, s(0) & s(1))
                'スラブの有無
                s(0) = "スラブ"
                ' a(1) says which half the secondary beam splits, and so how the three slab names
                ' map to panels. For example, 1 splits the lower half into left and right.
                If a(1) = 0 Then
                    s(1) = " 下 : " & slabName(0) & ", 上 : " & slabName(1)
                ElseIf a(1) = 1 Then
                    s(1) = " 下左 : " & slabName(0) & ", 下右 : " & slabName(1) & ", 上 : " & slabName(2)
                Else
                    s(1) = " 下 : " & slabName(0) & ", 上左 : " & slabName(1) & ", 上右 : " & slabName(2)
                End If
                cur_y += line_h
                putString1(g, fntMincho, 0, 2, s(0) & " " & s(1))
            Case Else       'Y方向小梁
                s(0) = "Y方向小梁 : " & sbName(0)
                If a(0) = 3 Then
                    s(1) = "等分割"
                Else
                    s(1) = "不等分割 ( 左辺大梁からの距離 " & a(2) & " mm )"
                End If
                cur_y += line_h
                putString1(g, fntMincho, 0, 2, s(0) & "  " & s(1))
                s(0) = "2次小梁 : "
                If a(1) = 0 Then
                    s(1) = "なし"
                Else
                    s(1) = sbName(1)
                    s(1) &= " ( 下辺大梁からの距離 " & a(3) & " mm )"
                End If
                cur_y += line_h
                putString1(g, fntMincho, 0, 2, s(0) & s(1))
                'スラブの有無
                s(0) = "スラブ"
                If a(1) = 0 Then
                    s(1) = " 左 : " & slabName(0) & ", 右 : " & slabName(1)
                ElseIf a(1) = 1 Then
                    s(1) = " 左下 : " & slabName(0) & ", 左上 : " & slabName(1) & ", 右 : " & slabName(2)
                Else
                    s(1) = " 左 : " & slabName(0) & ", 右下 : " & slabName(1) & ", 右上 : " & slabName(2)
                End If
                cur_y += line_h
                putString1(g, fntMincho, 0, 2, s(0) & " " & s(1))
        End Select
    End Sub

    ''' <summary>
    ''' printUserloadList advances cur_y only for the name row, placing the parameters at relative
    ''' rows below it. The extra six lines here reserve room for the load sketch and those rows, so
    ''' each entry takes seven rows.
    ''' </summary>
    Private Function pageUserLoadList(g As Drawing.Graphics) As Integer
        If startIndex = 0 Then strData = sortUserLoadName()
        For i = startIndex To strData.Count - 1
            If cur_y + 6 * line_h > bottom_y Then
                startIndex = i
                cur_y = origin_y
                Return 0
            End If
            printUserloadList(g, findUserLoadName(strData(i)))
            cur_y += 6 * line_h
        Next
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function
    ''' <summary>
    ''' Prints the name, then calls shapeUserLoad for the sketch, then one parameter per row at
    ''' column 40, starting one row below the name. Each type's row in paramNames lists its
    ''' parameters in param order. Type 0 has no names, so only its name prints.
    ''' </summary>
    Private Sub printUserloadList(g As Drawing.Graphics, index As Integer)
        Dim fntGothic As System.Drawing.Font = New System.Drawing.Font(fontGothic, fontSize2)
        Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        '名称
        cur_y += line_h
        putString1(g, fntGothic, 0, 0, listUserLoad(index).name)
        'パラメータ A B C D P W の印刷
        Dim paramNames(6, 4) As String
        paramNames(0, 0) = ""
        paramNames(1, 0) = "A" : paramNames(1, 1) = "B" : paramNames(1, 2) = "P1" : paramNames(1, 3) = "P2"
        paramNames(2, 0) = "A" : paramNames(2, 1) = "W"
        paramNames(3, 0) = "A" : paramNames(3, 1) = "B" : paramNames(3, 2) = "W"
        paramNames(4, 0) = "A" : paramNames(4, 1) = "W"
        paramNames(5, 0) = "A" : paramNames(5, 1) = "B" : paramNames(5, 2) = "W"
        paramNames(6, 0) = "A" : paramNames(6, 1) = "B" : paramNames(6, 2) = "C" : paramNames(6, 3) = "D" : paramNames(6, 4) = "W"
        shapeUserLoad(g, listUserLoad(index).type)
        Dim kind As Integer = listUserLoad(index).type
        Dim paramCol As Single = 40          'パラメータの横方向位置
        Dim paramRow As Integer = 0         'パラメータの行位置
        For j = 0 To 4
            Dim s As String = paramNames(kind, j)
            If s <> "" Then
                s &= " = "
                ' P values print in kN, W in kN/m2, and the other letters as lengths in m with two
                ' decimals.
                Select Case paramNames(kind, j)
                    Case "P1", "P2"
                        s &= listUserLoad(index).param(j).ToString("0.0") & " kN"
                    Case "W"
                        s &= listUserLoad(index).param(j).ToString("0.0") & " kN/m2"
                    Case Else   'A, B, C, D の寸法
                        s &= listUserLoad(index).param(j).ToString("0.00") & " m"
                End Select
                paramRow += 1
                putString1(g, fntMincho, paramRow, paramCol, s)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The sketch keeps a fixed size and position whatever the values are: left end at 10 and right
    ''' end at 30 character widths, with its base 10 character widths below cur_y. Types 1 to 6 are
    ''' drawn; any other type draws nothing.
    ''' </summary>
    Private Sub shapeUserLoad(g As Drawing.Graphics, loadType As Integer)
        '追加荷重の形状図を印刷. 左右位置は形・面積の大小に関わらず固定

        Dim lx1 As Single = origin_x + 10 * chrx '図の左端
        Dim lx2 As Single = origin_x + 30 * chrx    '図の右端
        Dim ly1 As Single = cur_y + 10 * chrx    '図の底辺
        Dim pen As New Pen(Color.Black, 2 * pr_line_width)
        Dim fnt As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)

        'ブラシの色を外形塗り分け用に灰色にセット
        Dim br As New SolidBrush(Color.FromArgb(192, 192, 192))

        Select Case loadType
            Case 1  '集中荷重
                g.DrawLine(pen, lx1, ly1, lx2, ly1)
                '矢印
                Dim arrowX1 As Single = lx1 + 8 * chrx
                Dim arrowX2 As Single = arrowX1 + 6 * chrx
                Dim arrowTipY As Single = ly1 - 0.25 * chrx
                Dim arrowTopY As Single = ly1 - 4 * chrx
                Dim d As Single = 0.25 * chrx    '矢印の幅
                g.DrawLine(pen, arrowX1, arrowTopY, arrowX1, ly1)
                ' Each arrow head is two short strokes meeting just above the base line.
                g.DrawLine(pen, arrowX1 - d, arrowTipY - d, arrowX1, arrowTipY)
                g.DrawLine(pen, arrowX1 + d, arrowTipY - d, arrowX1, arrowTipY)
                g.DrawLine(pen, arrowX2, arrowTopY, arrowX2, ly1)
                g.DrawLine(pen, arrowX2 - d, arrowTipY - d, arrowX2, arrowTipY)
                g.DrawLine(pen, arrowX2 + d, arrowTipY - d, arrowX2, arrowTipY)
                prnGuideLine2(g, fnt, lx1, ly1 + chry, arrowX1, ly1 + chry, 0, "A", 1)
                prnGuideLine2(g, fnt, arrowX1, ly1 + chry, arrowX2, ly1 + chry, 0, "B", 1)
                '荷重名
                g.DrawString("P1", fnt, Brushes.Black, arrowX1 - 3.5 * chrx, arrowTopY - chrx)
                g.DrawString("P2", fnt, Brushes.Black, arrowX2 - 3.5 * chrx, arrowTopY - chrx)
            Case 2
                Dim outline(3) As Point        '輪郭に使う座標点を定める
                outline(0) = New Point(lx1, ly1)
                outline(1) = New Point(lx2, ly1)
                outline(2) = New Point(lx2, ly1 - 4 * chrx)
                outline(3) = New Point(lx1, ly1 - 4 * chrx)
                g.FillPolygon(br, outline)
                prnGuideLine2(g, fnt, lx1 - 2 * chrx, ly1, lx1 - 2 * chrx, ly1 - 4 * chrx, 1, "A", 1)
                g.DrawString("W", fnt, Brushes.Black, lx1 + 9 * chrx, ly1 - 3 * chrx)
                '底辺を実線で描く
                g.DrawLine(pen, lx1, ly1, lx2, ly1)
            Case 3  '左右の高さが異なる台形
                Dim outline(3) As Point
                outline(0) = New Point(lx1, ly1)
                outline(1) = New Point(lx2, ly1)
                outline(2) = New Point(lx2, ly1 - 6 * chrx)
                outline(3) = New Point(lx1, ly1 - 4 * chrx)
                g.FillPolygon(br, outline)
                prnGuideLine2(g, fnt, lx1 - 2 * chrx, ly1, lx1 - 2 * chrx, ly1 - 4 * chrx, 1, "A", 1)
                prnGuideLine2(g, fnt, lx2 + 2 * chrx, ly1, lx2 + 2 * chrx, ly1 - 6 * chrx, 1, "B", 0)
                g.DrawString("W", fnt, Brushes.Black, lx1 + 9 * chrx, ly1 - 3.5 * chrx)
                g.DrawLine(pen, lx1, ly1, lx2, ly1)
            Case 4
                Dim outline(3) As Point
                outline(0) = New Point(lx1, ly1)
                outline(1) = New Point(lx2, ly1)
                outline(2) = New Point(lx2 - 4 * chrx, ly1 - 4 * chrx)
                outline(3) = New Point(lx1 + 4 * chrx, ly1 - 4 * chrx)
                g.FillPolygon(br, outline)
                prnGuideLine2(g, fnt, lx1 - 2 * chrx, ly1, lx1 - 2 * chrx, ly1 - 4 * chrx, 1, "A", 1)
                ' Type 4 labels both its height and the horizontal run of the sloped side with A.
                prnGuideLine2(g, fnt, lx1, ly1 + chry, lx1 + 4 * chrx, ly1 + chry, 0, "A", 1)
                g.DrawString("W", fnt, Brushes.Black, lx1 + 9 * chrx, ly1 - 3 * chrx)
                g.DrawLine(pen, lx1, ly1, lx2, ly1)
            Case 5
                '三角形 パラメータ A : 頂点までの水平長さ, B : 高さ
                Dim outline(2) As Point
                outline(0) = New Point(lx1, ly1)
                outline(1) = New Point(lx2, ly1)
                outline(2) = New Point(lx1 + 14 * chrx, ly1 - 5 * chrx)
                g.FillPolygon(br, outline)
                prnGuideLine2(g, fnt, lx1 - 2 * chrx, ly1, lx1 - 2 * chrx, ly1 - 5 * chrx, 1, "B", 1)
                prnGuideLine2(g, fnt, lx1, ly1 + chry, lx1 + 14 * chrx, ly1 + chry, 0, "A", 1)
                g.DrawString("W", fnt, Brushes.Black, lx1 + 12 * chrx, ly1 - 3 * chrx)
                g.DrawLine(pen, lx1, ly1, lx2, ly1)
            Case 6  '部分台形. A, B : 水平位置, C, D : 高さ
                Dim outline(3) As Point
                outline(0) = New Point(lx1 + 8 * chrx, ly1)
                outline(1) = New Point(lx1 + 14 * chrx, ly1)
                outline(2) = New Point(lx1 + 14 * chrx, ly1 - 5 * chrx)
                outline(3) = New Point(lx1 + 8 * chrx, ly1 - 4 * chrx)
                g.FillPolygon(br, outline)
                prnGuideLine2(g, fnt, lx1, ly1 + chry, lx1 + 8 * chrx, ly1 + chry, 0, "A", 1)
                prnGuideLine2(g, fnt, lx1 + 8 * chrx, ly1 + chry, lx1 + 14 * chrx, ly1 + chry, 0, "B", 1)
                prnGuideLine2(g, fnt, lx1 - 2 * chrx, ly1, lx1 - 2 * chrx, ly1 - 4 * chrx, 1, "C", 1)
                prnGuideLine2(g, fnt, lx2 + 2 * chrx, ly1, lx2 + 2 * chrx, ly1 - 5 * chrx, 1, "D", 0)
                g.DrawString("W", fnt, Brushes.Black, lx1 + 10 * chrx, ly1 - 3 * chrx)
                g.DrawLine(pen, lx1, ly1, lx2, ly1)
            Case Else
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' On the first page it builds one row per user load placed on a member in any level. Layer 9
    ''' marks x-direction members from node (ix, iy), and layer 10 marks y-direction ones. Each row
    ''' holds the level, the line, the axis and the load name. If no loads are placed, the item ends
    ''' with only its title.
    ''' </summary>
    Private Function pageUserLoad(g As Drawing.Graphics) As Integer
        '印刷用配列を作る
        If startIndex = 0 Then
            Dim index As Integer = -1
            For iz = 0 To shape.znum - 1
                For ix = 0 To shape.xnum - 1
                    For iy = 0 To shape.ynum - 1
                        ' An x-direction member needs a next column, so the last column is
                        ' skipped. For these rows the line column gets the Y-axis name and the
                        ' axis column the X-axis name.
                        If ix < shape.xnum - 1 And listFloor(iz).dati(ix, iy, 9) > 0 Then
                            Dim s As String = shape.zname(iz)
                            s &= separate & shape.yname(iy)
                            s &= separate & shape.xname(ix)
                            s &= separate & listUserLoad(listFloor(iz).dati(ix, iy, 9)).name
                            index += 1
                            ReDim Preserve strData(index)
                            strData(index) = s
                        End If
                        ' For y-direction members the roles swap: the line is the X axis and the
                        ' position is the Y axis.
                        If iy < shape.ynum - 1 And listFloor(iz).dati(ix, iy, 10) > 0 Then
                            Dim s As String = shape.zname(iz)
                            s &= separate & shape.xname(ix)
                            s &= separate & shape.yname(iy)
                            s &= separate & listUserLoad(listFloor(iz).dati(ix, iy, 10)).name
                            index += 1
                            ReDim Preserve strData(index)
                            strData(index) = s
                        End If
                    Next
                Next
            Next
            ' index stays -1 when nothing was added.
            If index < 0 Then
                startIndex = 0
                cur_y = origin_y
                Return 1
            End If
        End If

        '名称とパラメータ
        Dim fnt As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        ' The header repeats on every page of the item, because it sits outside the first-page
        ' branch.
        cur_y += line_h
        putString1(g, fnt, 0, 2, "階名")
        putString1(g, fnt, 0, 14, "通り名")
        putString1(g, fnt, 0, 26, "軸名")
        putString1(g, fnt, 0, 38, "追加荷重の名称")

        For i As Integer = startIndex To strData.Count - 1
            If cur_y + 2 * line_h > bottom_y Then
                startIndex = i
                cur_y = origin_y
                Return 0
            End If

            Dim s() As String = strData(i).Split(separate)
            cur_y += line_h
            putString1(g, fnt, 0, 3, s(0))
            putString1(g, fnt, 0, 15, s(1))
            putString1(g, fnt, 0, 27, s(2))
            putString1(g, fnt, 0, 39, s(3))
        Next
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function

    ''' <summary>
    ''' Builds rows for each level from the top down on the first page. Each level gets a heading
    ''' row (no separator): "基礎用" for level 0, or the name of the level below for the others. Then
    ''' one row follows for each label whose listResult resf(1) to resf(9) value exceeds 0.1, so
    ''' zero components are left out.
    ''' </summary>
    Private Function pageBldWeight(g As Drawing.Graphics) As Integer
        If startIndex = 0 Then
            Dim label() As String = {"床の固定荷重", "床の積載荷重", "", "小梁の重量", "大梁の重量",
        "上階の壁の重量", "下階の壁の重量", "追加荷重", "合計値"}
            Dim s As String
            Dim index As Integer = -1

            For iz = shape.znum - 1 To 0 Step -1
                index += 1
                ReDim Preserve strData(index)
                If iz = 0 Then
                    strData(index) = "基礎用"
                Else
                    ' The heading names the storey below: for example, level 2's breakdown is
                    ' titled with zname(1).
                    strData(index) = shape.zname(iz - 1) & " 階用"
                End If
                For iw = 0 To 8
                    If listResult(iz).resf(iw + 1) > 0.1 Then
                        s = label(iw) & separate & listResult(iz).resf(iw + 1).ToString("0.0")
                        index += 1
                        ReDim Preserve strData(index)
                        strData(index) = s
                    End If
                Next
            Next
        End If

        Dim fntGothic As System.Drawing.Font = New System.Drawing.Font(fontGothic, fontSize2)
        Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)

        For i As Integer = startIndex To strData.Count - 1
            If cur_y + 2 * line_h > bottom_y Then
                startIndex = i
                cur_y = origin_y
                Return 0
            End If
            ' A heading row takes two rows: the heading itself and the column titles.
            If strData(i).IndexOf(separate) = -1 Then
                cur_y += line_h
                putString1(g, fntGothic, 0, 0, strData(i))
                cur_y += line_h
                putString1(g, fntMincho, 0, 2, "荷重の種類")
                putString1(g, fntMincho, 0, 26, "荷重 kN")
            Else
                Dim s() As String = strData(i).Split(separate)
                cur_y += line_h
                putString1(g, fntMincho, 0, 2, s(0))
                putString1(g, fntMincho, 0, 20, addSpace(s(1), 10))
            End If
        Next
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function

    ''' <summary>
    ''' One-page seismic table with no page-break check. Storeys run from the top (znum-2) down to
    ''' 0, and each prints resf(16) to resf(21) from listResult.
    ''' </summary>
    Private Function pageEload(g As Drawing.Graphics) As Integer
        Dim fnt As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        '建物重量と設計地震力
        Dim s As String = "W : 建物重量 kN, C : 層せん断力係数 ( C0 = 0.2 ), Q : 設計地震力 kN, "
        s &= "固有周期 " & shape.period.ToString("0.00") & " sec"
        cur_y += 2 * chry
        putString1(g, fnt, 0, 2, s)
        s = "地域係数 Z = " & (0.01 * shape.dati(3)).ToString("0.00") & ", 振動特性係数 Rt = 1.0"
        cur_y += line_h
        putString1(g, fnt, 0, 2, s)

        cur_y += 2 * line_h
        '階・各階重量・設計地震力
        putString1(g, fnt, 0, 2, "階")
        putString1(g, fnt, 0, 17, "W")
        putString1(g, fnt, 0, 26, "ΣW")
        putString1(g, fnt, 0, 34, "αi")
        putString1(g, fnt, 0, 43, "Ai")
        putString1(g, fnt, 0, 51, "C")
        putString1(g, fnt, 0, 61, "Q")
        For i As Integer = shape.znum - 2 To 0 Step -1
            cur_y += line_h
            putString1(g, fnt, 0, 2, shape.zname(i))
            putString1(g, fnt, 0, 10, addSpace(listResult(i).resf(16).ToString("0.0"), 10))
            putString1(g, fnt, 0, 20, addSpace(listResult(i).resf(17).ToString("0.0"), 10))
            ' With a basement, the lowest storey leaves the αi and Ai columns blank.
            If shape.basement = 0 Or i > 0 Then     'αi, Ai は地上階のみ
                putString1(g, fnt, 0, 32, addSpace(listResult(i).resf(18).ToString("0.00"), 6))
                putString1(g, fnt, 0, 40, addSpace(listResult(i).resf(19).ToString("0.00"), 6))
            End If
            putString1(g, fnt, 0, 48, addSpace(listResult(i).resf(20).ToString("0.00"), 6))
            putString1(g, fnt, 0, 56, addSpace(listResult(i).resf(21).ToString("0.0"), 8))
        Next
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function

    ''' <summary>
    ''' Prints both wall-quantity tables on one page with no page-break check, and always finishes
    ''' the item.
    ''' </summary>
    Private Function pageSumWall(g As Drawing.Graphics) As Integer
        printSumWall1(g)
        cur_y += chry
        printSumWall2(g)
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function

    ''' <summary>
    ''' For each storey from the top, the X and Y tables print the floor area of the level above
    ''' (listResult(i+1).resf(0)), the wall length, Lw and Lwo, the factors, and the required value.
    ''' Int drops the fraction before padding.
    ''' </summary>
    Private Sub printSumWall1(g As Drawing.Graphics)   '告示1369号による壁量計算
        Dim fntGothic As System.Drawing.Font = New System.Drawing.Font(fontGothic, fontSize2)
        Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        cur_y += line_h
        putString1(g, fntGothic, 0, 0, "壁長による検証 ( 平13国交省告示第1369号 )")
        Dim s As String = "床面積 m2, 壁長 mm, Lw : 壁量 mm/m2, Lwo : 最小壁量 mm/m2, "
        s &= "α β : 低減係数, 必要値 : Lwo･α･β･Z mm/m2"
        cur_y += 2 * chry
        putString1(g, fntMincho, 0, 2, s)
        cur_y += 2 * chry
        putString1(g, fntMincho, 0, 10, "階")
        putString1(g, fntMincho, 0, 16, "床面積")
        putString1(g, fntMincho, 0, 26, "壁長")
        putString1(g, fntMincho, 0, 36, "Lw")
        putString1(g, fntMincho, 0, 43, "Lwo")
        putString1(g, fntMincho, 0, 51, "α")
        putString1(g, fntMincho, 0, 57, "β")
        putString1(g, fntMincho, 0, 64, "必要値")
        For i As Integer = shape.znum - 2 To 0 Step -1
            cur_y += line_h
            If i = shape.znum - 2 Then putString1(g, fntMincho, 0, 2, "X方向")
            putString1(g, fntMincho, 0, 10, shape.zname(i))
            putString1(g, fntMincho, 0, 14, addSpace(listResult(i + 1).resf(0).ToString("0.0"), 8))
            putString1(g, fntMincho, 0, 22, addSpace(Int(listResult(i).resf(10)), 8))
            putString1(g, fntMincho, 0, 30, addSpace(Int(listResult(i).resf(11)), 8))
            putString1(g, fntMincho, 0, 38, addSpace(Int(listResult(i).resf(28)), 8))
            putString1(g, fntMincho, 0, 48, addSpace(listResult(i).resf(29).ToString("0.00"), 6))
            putString1(g, fntMincho, 0, 54, addSpace(listResult(i).resf(31).ToString("0.00"), 6))
            putString1(g, fntMincho, 0, 60, addSpace(Int(listResult(i).resf(32)), 8))
            ' Prints "<  Lw" when the provided Lw exceeds the required value, so the row reads as
            ' required < Lw. Otherwise it prints ">  Lw".
            s = If(listResult(i).resf(11) > listResult(i).resf(32), "<  Lw", ">  Lw")
            putString1(g, fntMincho, 0, 70, s)
        Next
        cur_y += 0.5 * chry
        For i As Integer = shape.znum - 2 To 0 Step -1
            cur_y += line_h
            If i = shape.znum - 2 Then putString1(g, fntMincho, 0, 2, "Y方向")
            putString1(g, fntMincho, 0, 10, shape.zname(i))
            putString1(g, fntMincho, 0, 14, addSpace(listResult(i + 1).resf(0).ToString("0.0"), 8))
            putString1(g, fntMincho, 0, 22, addSpace(Int(listResult(i).resf(13)), 8))
            putString1(g, fntMincho, 0, 30, addSpace(Int(listResult(i).resf(14)), 8))
            putString1(g, fntMincho, 0, 38, addSpace(Int(listResult(i).resf(28)), 8))
            putString1(g, fntMincho, 0, 48, addSpace(listResult(i).resf(30).ToString("0.00"), 6))
            putString1(g, fntMincho, 0, 54, addSpace(listResult(i).resf(31).ToString("0.00"), 6))
            putString1(g, fntMincho, 0, 60, addSpace(Int(listResult(i).resf(33)), 8))
            s = If(listResult(i).resf(14) > listResult(i).resf(33), "<  Lw", ">  Lw")
            putString1(g, fntMincho, 0, 70, s)
        Next
    End Sub
    ''' <summary>
    ''' The second check compares 2.5ΣAw (resf(35) and resf(36)) with the required value resf(34)
    ''' for each storey. ΣAw is shown in thousandths with the fraction dropped. With a basement the
    ''' loop exits before printing storey 0.
    ''' </summary>
    Private Sub printSumWall2(g As Drawing.Graphics)    '告示1790号による壁量計算
        Dim fntGothic As System.Drawing.Font = New System.Drawing.Font(fontGothic, fontSize2)
        Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        cur_y += line_h
        putString1(g, fntGothic, 0, 0, "壁断面積による検証 ( 平13国交省告示第1790号 )")
        Dim s As String = "ΣAw : 壁の総断面積 x 0.001 mm2, W : 建物重量の和 kN, β : 低減係数, "
        s &= "必要値 : Z･W･Ai･β kN"
        cur_y += 2 * chry
        putString1(g, fntMincho, 0, 2, s)
        cur_y += 2 * chry
        putString1(g, fntMincho, 0, 10, "階")
        putString1(g, fntMincho, 0, 20, "ΣAw")
        putString1(g, fntMincho, 0, 27, "2.5ΣAw")
        putString1(g, fntMincho, 0, 41, "W")
        putString1(g, fntMincho, 0, 49, "Ai")
        putString1(g, fntMincho, 0, 55, "β")
        putString1(g, fntMincho, 0, 66, "必要値")
        For i As Integer = shape.znum - 2 To 0 Step -1
            cur_y += line_h
            If i = shape.znum - 2 Then putString1(g, fntMincho, 0, 2, "X方向")
            If i = 0 And shape.basement > 0 Then Exit For
            putString1(g, fntMincho, 0, 10, shape.zname(i))
            putString1(g, fntMincho, 0, 16, addSpace(Int(0.001 * listResult(i).resf(12)), 8))
            putString1(g, fntMincho, 0, 26, addSpace(Int(listResult(i).resf(35)), 8))
            putString1(g, fntMincho, 0, 36, addSpace(listResult(i).resf(17).ToString("0.0"), 8))
            putString1(g, fntMincho, 0, 46, addSpace(listResult(i).resf(19).ToString("0.00"), 6))
            putString1(g, fntMincho, 0, 52, addSpace(listResult(i).resf(31).ToString("0.00"), 6))
            putString1(g, fntMincho, 0, 64, addSpace(listResult(i).resf(34).ToString("0.0"), 8))
            ' "<" appears when 2.5ΣAw exceeds the required value, matching the first table's
            ' convention.
            s = If(listResult(i).resf(35) > listResult(i).resf(34), "<  2.5ΣAw", ">  2.5ΣAw")
            putString1(g, fntMincho, 0, 74, s)
        Next
        cur_y += 0.5 * chry
        For i As Integer = shape.znum - 2 To 0 Step -1
            cur_y += line_h
            If i = shape.znum - 2 Then putString1(g, fntMincho, 0, 2, "Y方向")
            If i = 0 And shape.basement > 0 Then Exit For
            putString1(g, fntMincho, 0, 10, shape.zname(i))
            putString1(g, fntMincho, 0, 16, addSpace(Int(0.001 * listResult(i).resf(15)), 8))
            putString1(g, fntMincho, 0, 26, addSpace(Int(listResult(i).resf(36)), 8))
            putString1(g, fntMincho, 0, 36, addSpace(listResult(i).resf(17).ToString("0.0"), 8))
            putString1(g, fntMincho, 0, 46, addSpace(listResult(i).resf(19).ToString("0.00"), 6))
            putString1(g, fntMincho, 0, 52, addSpace(listResult(i).resf(31).ToString("0.00"), 6))
            putString1(g, fntMincho, 0, 64, addSpace(listResult(i).resf(34).ToString("0.0"), 8))
            s = If(listResult(i).resf(36) > listResult(i).resf(34), "<  2.5ΣAw", ">  2.5ΣAw")
            putString1(g, fntMincho, 0, 74, s)
        Next
    End Sub

    ''' <summary>
    ''' The first page prints the average shear table. If torsion correction is off (shape.dati(9) =
    ''' 0), the item ends there. Otherwise it builds rows for the X direction (one per storey and Y
    ''' line) and the Y direction (one per storey and X line), each holding αt and τav from the two
    ''' ratio columns, and pages them.
    ''' </summary>
    Private Function pageTau(g As Drawing.Graphics) As Integer
        Dim fntGothic As System.Drawing.Font = New System.Drawing.Font(fontGothic, fontSize2)
        Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        If startIndex = 0 Then
            '平均せん断応力度を印刷
            printTau1(g)
            If shape.dati(9) = 0 Then     'ねじれ補正を行わない
                startIndex = 0
                cur_y = origin_y
                Return 1
            End If
            'ねじれ係数リスト
            ReDim strData(0)
            Dim index As Integer = 0
            strData(index) = "X方向"
            Dim s As String
            For iz = shape.znum - 2 To 0 Step -1
                ' With a basement, storey 0 gets no torsion rows.
                If shape.basement > 0 And iz = 0 Then Exit For
                For iy = 0 To shape.ynum - 1
                    s = shape.zname(iz) & separate & shape.yname(iy)
                    s &= separate & listResult(iz).xratio(iy, 0).ToString("0.00")
                    s &= separate & listResult(iz).xratio(iy, 1).ToString("0.00")
                    index += 1
                    ReDim Preserve strData(index)
                    strData(index) = s
                Next
            Next
            index += 1
            ReDim Preserve strData(index)
            strData(index) = "Y方向"
            For iz = shape.znum - 2 To 0 Step -1
                If shape.basement > 0 And iz = 0 Then Exit For
                For ix = 0 To shape.xnum - 1
                    s = shape.zname(iz) & separate & shape.xname(ix)
                    s &= separate & listResult(iz).yratio(ix, 0).ToString("0.00")
                    s &= separate & listResult(iz).yratio(ix, 1).ToString("0.00")
                    index += 1
                    ReDim Preserve strData(index)
                    strData(index) = s
                Next
            Next

            cur_y += 2 * chry
            putString1(g, fntGothic, 0, 0, "ねじれ補正係数")
            cur_y += 2 * chry
            s = "αt : ねじれ補正係数, τav : ねじれ補正後の平均せん断応力度 N/mm2"
            putString1(g, fntMincho, 0, 2, s)
        End If

        For i As Integer = startIndex To strData.Count - 1
            If cur_y + 2 * line_h > bottom_y Then
                startIndex = i
                cur_y = origin_y
                Return 0
            End If
            ' A direction heading takes two character heights and repeats the column titles.
            If strData(i).IndexOf(separate) = -1 Then
                cur_y += 2 * chry
                putString1(g, fntMincho, 0, 2, strData(i))
                putString1(g, fntMincho, 0, 10, "階")
                putString1(g, fntMincho, 0, 16, "通り")
                putString1(g, fntMincho, 0, 24, "αt")
                putString1(g, fntMincho, 0, 34, "τav")
            Else
                Dim s() As String = strData(i).Split(separate)
                cur_y += line_h
                putString1(g, fntMincho, 0, 10, s(0))
                putString1(g, fntMincho, 0, 16, s(1))
                putString1(g, fntMincho, 0, 22, addSpace(s(2), 6))
                putString1(g, fntMincho, 0, 32, addSpace(s(3), 6))
            End If
        Next
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function
    ''' <summary>
    ''' Prints Q (resf(21)), ΣAw in thousandths (resf(12) for X, resf(15) for Y) and τav (resf(22)
    ''' or resf(23)) for each storey from the top, in both directions, with no page-break check.
    ''' </summary>
    Private Sub printTau1(g As Drawing.Graphics)
        Dim fntGothic As System.Drawing.Font = New System.Drawing.Font(fontGothic, fontSize2)
        Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        cur_y += line_h
        putString1(g, fntGothic, 0, 0, "平均せん断応力度")
        Dim s As String = "Q : 設計地震力 kN, ΣAw : 壁の総断面積 x 0.001 mm2, τav : ねじれ補正前の平均せん断応力度 N/mm2"
        cur_y += 2 * chry
        putString1(g, fntMincho, 0, 2, s)
        cur_y += 2 * chry
        putString1(g, fntMincho, 0, 10, "階")
        putString1(g, fntMincho, 0, 19, "Q")
        putString1(g, fntMincho, 0, 28, "ΣAw")
        putString1(g, fntMincho, 0, 38, "τav")
        For i As Integer = shape.znum - 2 To 0 Step -1
            cur_y += line_h
            If i = shape.znum - 2 Then putString1(g, fntMincho, 0, 2, "X方向")
            putString1(g, fntMincho, 0, 10, shape.zname(i))
            putString1(g, fntMincho, 0, 14, addSpace(listResult(i).resf(21).ToString("0.0"), 8))
            putString1(g, fntMincho, 0, 24, addSpace(Int(0.001 * listResult(i).resf(12)), 8))
            putString1(g, fntMincho, 0, 36, addSpace(listResult(i).resf(22).ToString("0.00"), 6))
        Next
        cur_y += 0.5 * chry
        For i As Integer = shape.znum - 2 To 0 Step -1
            cur_y += line_h
            If i = shape.znum - 2 Then putString1(g, fntMincho, 0, 2, "Y方向")
            putString1(g, fntMincho, 0, 10, shape.zname(i))
            putString1(g, fntMincho, 0, 14, addSpace(listResult(i).resf(21).ToString("0.0"), 8))
            putString1(g, fntMincho, 0, 24, addSpace(Int(0.001 * listResult(i).resf(15)), 8))
            putString1(g, fntMincho, 0, 36, addSpace(listResult(i).resf(23).ToString("0.00"), 6))
        Next
    End Sub

    ''' <summary>
    ''' One-page eccentricity table with one row per storey above any basement. It prints resf(24)
    ''' to resf(27) at columns 10 to 34, ex and ey from resf(37) and resf(38) at 42 and 50, and Rex
    ''' and Rey from resf(42) and resf(43) at 58 and 66, each right-aligned to eight characters.
    ''' </summary>
    Private Function pageRe(g As Drawing.Graphics) As Integer
        Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        Dim s As String = "gx gy : 重心位置 m, lx ly : 剛心位置 m, ex ey : 偏心距離 m, "
        s &= "Rex Rey : 偏心率"
        cur_y += 2 * chry
        putString1(g, fntMincho, 0, 2, s)
        cur_y += 2 * chry
        putString1(g, fntMincho, 0, 2, "階")
        putString1(g, fntMincho, 0, 15, "gx")
        putString1(g, fntMincho, 0, 23, "gy")
        putString1(g, fntMincho, 0, 31, "lx")
        putString1(g, fntMincho, 0, 39, "ly")
        putString1(g, fntMincho, 0, 47, "ex")
        putString1(g, fntMincho, 0, 55, "ey")
        putString1(g, fntMincho, 0, 63, "Rex")
        putString1(g, fntMincho, 0, 71, "Rey")
        For iz = shape.znum - 2 To 0 Step -1
            If shape.basement > 0 And iz = 0 Then Exit For
            cur_y += line_h
            putString1(g, fntMincho, 0, 2, shape.zname(iz))
            For i As Integer = 0 To 3  'gx gy lx ly
                s = addSpace(listResult(iz).resf(24 + i).ToString("0.00"), 8)
                putString1(g, fntMincho, 0, 10 + 8 * i, s)
            Next
            For i As Integer = 0 To 1
                s = addSpace(listResult(iz).resf(37 + i).ToString("0.00"), 8)
                putString1(g, fntMincho, 0, 42 + 8 * i, s)
            Next
            For i As Integer = 0 To 1
                s = addSpace(listResult(iz).resf(42 + i).ToString("0.00"), 8)
                putString1(g, fntMincho, 0, 58 + 8 * i, s)
            Next
        Next
        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function

    ''' <summary>
    ''' Entry 0 of listInfo is never used. With only that entry, the page says there are no messages
    ''' and finishes. Otherwise strInfo formats each message into strData on the first page, and the
    ''' rows page like any list.
    ''' </summary>
    Private Function pageInfo(g As Drawing.Graphics) As Integer
        Dim fntMincho As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        If startIndex = 0 Then
            If listInfo.Count > 1 Then
                Dim j As Integer = -1
                For i As Integer = 1 To listInfo.Count - 1
                    'listInfoの先頭は使用しない
                    Dim s As String = strInfo(listInfo(i).message, listInfo(i).imgIndex, listInfo(i).floor,
                                              listInfo(i).frame, listInfo(i).axis)
                    j += 1
                    ReDim Preserve strData(j)
                    strData(j) = s
                Next
            Else
                cur_y += line_h
                putString1(g, fntMincho, 0, 2, "メッセージはありません")
                startIndex = 0
                cur_y = origin_y
                Return 1
            End If
        End If

        For i = startIndex To strData.Count - 1
            If cur_y + 2 * line_h > bottom_y Then
                startIndex = i
                cur_y = origin_y
                Return 0
            End If
            cur_y += line_h
            putString1(g, fntMincho, 0, 2, strData(i))
        Next

        startIndex = 0
        cur_y = origin_y
        Return 1
    End Function

    ''' <summary>
    ''' Draws the foundation plan for level 0 on one page, using the same grid offsets and block
    ''' height as pagePlan, with no fit check. cur_y and startIndex are not reset here:
    ''' printContents clears startIndex and printOnePage resets cur_y on the next page.
    ''' </summary>
    Private Function pageBase(g As Drawing.Graphics) As Integer
        Dim xs As Single = origin_x + 3000 / prnUnit        '図面原点 x 座標
        Dim x(11) As Single         'x軸目盛の位置座標
        For ix = 0 To shape.xnum - 1
            x(ix) = xOrg(ix) + xs
        Next

        '印刷データ
        Dim y(11) As Single     'y軸目盛の位置座標
        Dim ys As Single = (2500 / prnUnit - 2 * chrx)
        For iy = 0 To shape.ynum - 1
            y(iy) = yOrg(iy) + cur_y + hPlan - ys
        Next

        'ヘッダー
        Dim fnt As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        putString1(g, fnt, 0, 2, "耐力壁の基礎用軸力 kN. ( 梁の地反力 kN/m )")
        cur_y += line_h

        printBase(g, fnt, x, y, listFloor(0).dati)
        Return 1
    End Function

    ''' <summary>
    ''' Walks the level-0 zones of every Y line (drawn left to right) and every X line (drawn
    ''' upward). Beams are grey bands labelled with the lower beam's resf(21) in brackets; walls are
    ''' black bands labelled with the wall column's resf(1). Labels for Y lines sit above or below
    ''' the band; for X lines they are rotated beside it.
    ''' </summary>
    Private Sub printBase(g As Drawing.Graphics, fnt As System.Drawing.Font, xpos() As Single, ypos() As Single, plan(,,) As Integer)
        Dim r As Single = 0.75 * chrx
        Dim tail As Double = 0.4 * chrx
        Dim yt As Single = ypos(0) + 2000 / prnUnit

        'x軸目盛
        For icol = 0 To shape.xnum - 1
            g.DrawString(shape.xname(icol), fnt, Brushes.Black, xpos(icol) - chrx, yt - chry - tail)
        Next
        'y軸目盛
        Dim xt As Single = xpos(0) - 2000 / prnUnit
        For irow = 0 To shape.ynum - 1
            g.DrawString(shape.yname(irow), fnt, Brushes.Black, xt + tail, ypos(irow) - 0.5 * chry)
        Next

        '基礎梁・壁
        Dim brK As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        Dim brL As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(192, 192, 192))
        'Y通り
        For irow = 0 To shape.ynum - 1
            Dim x1 As Single = xpos(0)
            Dim y1 As Single = ypos(irow)
            For i = 1 To zoneInfo(irow, 0, 0)
                Dim info() As Integer = getOneZone(irow, 0, i)
                Dim x2 As Single = x1 + info(1) / prnUnit   '終点座標
                If info(2) = 1 Then '梁の場合
                    g.FillRectangle(brL, x1, y1 - r / 2, x2 - x1, r)
                    Dim s As String = "( " & listWallBeam(info(6)).resf(21).ToString("0.0") & " )"
                    Dim pos As Point = prnPos(s, (x1 + x2) / 2, y1, 0)
                    g.DrawString(s, fnt, brK, pos.X, pos.Y - chry - tail)
                ElseIf info(2) = 2 Then '耐力壁
                    g.FillRectangle(brK, x1, y1 - r / 2, x2 - x1, r)
                    Dim s As String = listWallCol(info(4)).resf(1).ToString("0.0")
                    Dim pos As Point = prnPos(s, (x1 + x2) / 2, y1, 0)
                    g.DrawString(s, fnt, brK, pos.X, pos.Y + tail)
                End If
                x1 = x2
            Next
        Next
        'X通り
        For iline = shape.ynum To shape.xnum + shape.ynum - 1
            Dim x1 As Single = xpos(iline - shape.ynum)
            Dim y1 As Single = ypos(0)
            For i = 1 To zoneInfo(iline, 0, 0)
                Dim info() As Integer = getOneZone(iline, 0, i)
                ' X lines run up the page, so each zone end is above its start.
                Dim y2 As Single = y1 - info(1) / prnUnit
                If info(2) = 1 Then     '梁の場合
                    g.FillRectangle(brL, x1 - r / 2, y2, r, y1 - y2)
                    Dim s As String = "( " & listWallBeam(info(6)).resf(21).ToString("0.0") & " )"
                    Dim pos As Point = prnPos(s, x1, (y1 + y2) / 2, 1)
                    putRotate90(g, s, fnt, pos.X + chry + 3 * tail, pos.Y)
                ElseIf info(2) = 2 Then '耐力壁
                    g.FillRectangle(brK, x1 - r / 2, y2, r, y1 - y2)
                    Dim s As String = listWallCol(info(4)).resf(1).ToString("0.0")
                    Dim pos As Point = prnPos(s, x1, (y1 + y2) / 2, 1)
                    putRotate90(g, s, fnt, pos.X, pos.Y)
                End If
                y1 = y2
            Next
        Next
    End Sub

    'x1, y1, x2, y2間に, 端部の値m1, m2に比例した長さで応力図を直線で表示する.
    'xy=0 : 横方向の部材, xy=1 : 縦方向の部材
    Private Sub prnMomentCurve(g As Drawing.Graphics, x1 As Single, y1 As Single, x2 As Single, y2 As Single, xy As Integer,
                               m1 As Double, m2 As Double)
        Dim h As Double = 2 * chry      'm=shape.momentとした場合の応力図の長さ
        Dim d1 As Single = h * m1 / shape.moment     'm1の場合の先端と付根の差
        Dim d2 As Single = h * m2 / shape.moment     'm2の場合の先端と付根の差
        Dim gx3, gy3, gx4, gy4 As Single    '先端の座標
        If xy = 0 Then      '横方向の場合
            ' The two ends are offset in opposite directions, so equal m1 and m2 give a line
            ' crossing the member, and a negative value flips that end to the other side.
            gx3 = x1 : gy3 = y1 + d1
            gx4 = x2 : gy4 = y2 - d2
        Else
            gx3 = x1 + d1 : gy3 = y1
            gx4 = x2 - d2 : gy4 = y2
        End If

        Dim p As New Pen(Color.FromArgb(112, 112, 112), pr_line_width)

        '応力図を直線で描く
        g.DrawLine(p, x1, y1, gx3, gy3)
        g.DrawLine(p, gx3, gy3, gx4, gy4)
        g.DrawLine(p, x2, y2, gx4, gy4)
    End Sub

#End Region
#Region "共通ルーチン"
    '文字列を指定位置に表示 x:字数, y:行数 (cur_y基点)
    Private Sub putString1(g As Drawing.Graphics, fnt As System.Drawing.Font, y As Single, x As Single, s As String)
        g.DrawString(s, fnt, Brushes.Black, origin_x + x * chrx, cur_y + y * line_h)
    End Sub

    ''' <summary>
    ''' The origin moves left by half a character width plus a line height, and after the -90°
    ''' rotation the text runs up the page from (x0, y1). ResetTransform restores the identity, so
    ''' any transform set before the call is lost too.
    ''' </summary>
    Private Sub putRotate90(g As Drawing.Graphics, s As String, fnt As System.Drawing.Font, x1 As Single, y1 As Single)
        Dim x0 As Single = x1 - chrx / 2 - chry
        g.TranslateTransform(x0, y1) '座標系の原点を移動
        g.RotateTransform(-90)        '90°回転指定
        g.DrawString(s, fnt, Brushes.Black, 0, 0)    '文字列表示
        g.ResetTransform()           '座標系を元に戻す
    End Sub

    ''' <summary>
    ''' Pads s on the left with spaces to nLen characters, so numbers line up on the right. For
    ''' example, "6.00" with nLen 6 becomes "  6.00". A string already nLen or longer is returned
    ''' unchanged.
    ''' </summary>
    Private Function addSpace(s As String, nLen As Integer) As String
        '文字列を右詰めでnLen幅と成るよう補完する
        Dim snew As String = s
        Dim ns As Integer = s.Length
        For i As Integer = 1 To nLen - ns
            snew = " " & snew
        Next
        Return snew
    End Function

    '位置揃え 梁 開口等に用いる
    'pos : 0 x(y)を中央とする  1 x(y) を左(上)とする  2 x(y)を右(下)とする
    Private Function prnPos(s As String, x As Single, y As Single, xy As Integer, Optional pos As Integer = 0) As Drawing.Point
        ' Text width is estimated as one chrx per character. For example, "B12" (3 characters) at
        ' chrx = 6 and x = 100 gives X = 91 when centred (pos 0), 100 when left-aligned (pos 1),
        ' and 82 when right-aligned (pos 2).
        Dim ret As Point
        Dim len As Single = chrx * s.Length
        If xy = 0 Then
            If pos = 0 Then
                ret.X = x - len / 2
            ElseIf pos = 1 Then
                ret.X = x
            Else
                ret.X = x - len
            End If
            ret.Y = y
        Else
            ' For rotated text, which putRotate90 draws upward from its anchor, adding the length
            ' to y moves the anchor down, so pos 0 centres the text on y and pos 2 makes it start
            ' at y.
            ret.X = x
            If pos = 0 Then
                ret.Y = y + len / 2
            ElseIf pos = 1 Then
                ret.Y = y
            Else
                ret.Y = y + len
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Light-grey dimension line with dots at both ends. Horizontal lines are labelled below their
    ''' centre; vertical ones are labelled with rotated text beside their centre.
    ''' </summary>
    Private Sub prnGuideLine(g As Drawing.Graphics, fnt As System.Drawing.Font, x1 As Single, y1 As Single, x2 As Single, y2 As Single, xy As Integer, s As String)
        Dim cg As Color = Color.FromArgb(192, 192, 192)
        Dim pn As New System.Drawing.Pen(cg, pr_line_width)
        g.DrawLine(pn, x1, y1, x2, y2)
        Dim br As New System.Drawing.SolidBrush(cg)
        Dim r As Single = 0.5 * chrx
        g.FillEllipse(br, x1 - r, y1 - r, 2 * r, 2 * r)
        g.FillEllipse(br, x2 - r, y2 - r, 2 * r, 2 * r)
        Dim rMoji As Single = chrx / 2
        If xy = 0 Then
            Dim pt As Point = prnPos(s, (x1 + x2) / 2, y1, 0)
            g.DrawString(s, fnt, Brushes.Black, pt.X, pt.Y + rMoji)
        Else
            Dim pt As Point = prnPos(s, x1, (y1 + y2) / 2, 1)
            putRotate90(g, s, fnt, pt.X, pt.Y)
        End If
    End Sub
    ''' <summary>
    ''' Darker variant with smaller dots and a choice of side. For horizontal lines, pos 0 puts the
    ''' label above and other values below. For vertical lines, pos 0 puts it to the right and other
    ''' values shift it left by its length plus one character.
    ''' </summary>
    Private Sub prnGuideLine2(g As Drawing.Graphics, fnt As System.Drawing.Font, x1 As Single, y1 As Single,
                             x2 As Single, y2 As Single, xy As Integer, s As String, Optional pos As Integer = 0)
        Dim cg As Color = Color.FromArgb(96, 96, 96)
        Dim pn As New System.Drawing.Pen(cg, pr_line_width)
        g.DrawLine(pn, x1, y1, x2, y2)
        Dim br As New System.Drawing.SolidBrush(cg)
        Dim r As Single = chrx / 3
        g.FillEllipse(br, x1 - r, y1 - r, 2 * r, 2 * r)
        g.FillEllipse(br, x2 - r, y2 - r, 2 * r, 2 * r)
        Dim rMoji As Single = chrx / 2
        If xy = 0 Then
            Dim pt As Point = prnPos(s, (x1 + x2) / 2, y1, 0)
            If pos = 0 Then
                g.DrawString(s, fnt, Brushes.Black, pt.X, pt.Y - chry - rMoji)
            Else
                g.DrawString(s, fnt, Brushes.Black, pt.X, pt.Y + rMoji)
            End If
        Else
            Dim pt As Point = prnPos(s, x1, (y1 + y2) / 2, 0, 1)
            If pos = 0 Then
                g.DrawString(s, fnt, Brushes.Black, pt.X + chrx, pt.Y - chrx)
            Else
                g.DrawString(s, fnt, Brushes.Black, pt.X - chrx * (s.Length + 1), pt.Y - chrx)
            End If
        End If
    End Sub

    '文字反転の印刷
    Private Sub prnReverse(g As Drawing.Graphics, s As String, x As Single, y As Single, pos As Integer)
        'sを反転印刷. pos 0 : 印刷点は文字列中央の下  1 : 印刷点の右側
        Dim L As Single = chrx * (s.Length + 1.5)
        Dim H As Single = 1.5 * chry
        Dim boxX, boxY As Single    '図形の左上隅
        If pos = 0 Then
            boxX = x - 0.5 * L
            boxY = y - 0.6 * chrx - H
            'ブラシの色を濃い灰色にセット
            Dim br1 As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(24, 24, 24))
            g.FillRectangle(br1, boxX, boxY, L, H)
        Else
            boxX = x + chrx
            boxY = y - 0.5 * H
            'ブラシの色を一段薄い灰色にセット
            Dim br1 As New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(96, 96, 96))
            g.FillRectangle(br1, boxX, boxY, L, H)
        End If
        Dim fnt As System.Drawing.Font = New System.Drawing.Font(fontGothic, fontSize2)
        Dim br2 As New System.Drawing.SolidBrush(System.Drawing.Color.White)
        g.DrawString(s, fnt, br2, boxX + 0.5 * chrx, boxY + 0.5 * chrx)
    End Sub

    'タイトルの印刷
    Private Sub prnCaption(g As Drawing.Graphics)
        ' An empty title prints nothing and leaves cur_y where it is.
        If print.title = "" Then Exit Sub
        Dim fnt As System.Drawing.Font = New System.Drawing.Font(fontGothic, fontSize1)
        putString1(g, fnt, 0, 0, print.title)
        cur_y += 2 * chry   'タイトル下行間
    End Sub
    '頁数の印刷
    Private Sub prnPageNum(g As Drawing.Graphics)
        ' A page number of 0 or less turns page numbering off. Otherwise the number counts on from
        ' print.pageNum: for example, with pageNum 5 the third page prints "- 7 -".
        If print.pageNum <= 0 Then Exit Sub
        '頁数の高さ方向 マージン 印刷用紙の下から
        Const margin_y = 10 '(mm)
        '印刷文字列
        Dim s As String = "- " & print.pageNum + prnPageCount - 1 & " -"
        '文字位置 文字列の中央が用紙の左から1/2となるよう文字列の位置を決める
        Dim y As Single = paper_height - margin_y * mmToInch - chry
        ' Starts three character widths left of the page centre, which roughly centres a short
        ' string such as "- 7 -".
        Dim x As Single = 0.5 * paper_width - 3 * chrx
        Dim fnt As System.Drawing.Font = New System.Drawing.Font(fontMincho, fontSize2)
        g.DrawString(s, fnt, Brushes.Black, x, y)
    End Sub


#End Region

End Class
