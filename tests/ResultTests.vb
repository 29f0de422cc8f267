' Results after a calculation: the elevation views, the result window, the slab and sub-beam XML
' export and the ezWallMat stand-in.
Public Class ResultTests
    Inherits WindowTest

    ''' <summary>
    ''' X1-X3 (4000, 3000), Y1-Y2 (5000), levels 1, 2, R. Beams on all levels, walls on both
    ''' storeys (one with an opening), a cantilever at X1 on Y1 on levels 2 and R, snow 30 cm.
    ''' Slab set F1 (X sub-beam B1, slab S2 = load 住宅) on level 2 at X1-X2, F2 (slab S1 = load
    ''' 屋根) elsewhere; the indices of slab sets, slabs and loads differ on purpose.
    ''' </summary>
    Private Shared Sub buildModel()
        initShape()
        initShape2()
        shape.xnum = 3 : shape.ynum = 2 : shape.znum = 3
        shape.xlen(0) = 4000 : shape.xlen(1) = 3000 : shape.ylen(0) = 5000
        shape.zlen(0) = 3000 : shape.zlen(1) = 2900
        For i = 0 To 2
            shape.xname(i) = "X" & (i + 1)
            shape.yname(i) = "Y" & (i + 1)
            shape.zname(i) = {"1", "2", "R"}(i)
            shape.stdBeam(i) = 600
        Next
        shape.height = 6.0
        shape.dati(12) = 1 : shape.dati(13) = 30

        initBeamList(1) : listBeam(1).name = "G1" : listBeam(1).dati(0) = 200 : listBeam(1).dati(1) = 600
        initBeamList(2) : listBeam(2).name = "CG1" : listBeam(2).type = 1
        listBeam(2).dati(0) = 200 : listBeam(2).dati(1) = 500 : listBeam(2).dati(20) = 1500
        initWallList(1) : listWall(1).name = "W18" : listWall(1).dati(9) = 180
        initWallList(2) : listWall(2).name = "W18A" : listWall(2).dati(9) = 180
        listWall(2).dati(0) = 1 : listWall(2).dati(1) = 1000 : listWall(2).dati(2) = 900
        listWall(2).dati(3) = 1500 : listWall(2).dati(4) = 1200
        For k = 1 To 2
            initLoadList(k)
            listLoad(k).name = {"", "住宅", "屋根"}(k)
            listLoad(k).dati(0) = 2000 + 1000 * k : listLoad(k).dati(5) = 1800 : listLoad(k).dati(6) = 600
            listLoad(k).dati(7) = 1 : listLoad(k).dati(8) = 120 + 30 * k
            listLoad(k).total(0) = listLoad(k).dati(0)
            listLoad(k).total(1) = listLoad(k).dati(0) + 1800 : listLoad(k).total(2) = listLoad(k).dati(0) + 600
        Next
        ReDim Preserve listSlab(2)
        listSlab(1).name = "S1" : listSlab(1).loadIndex = 2
        listSlab(2).name = "S2" : listSlab(2).loadIndex = 1
        initSubBeamList(1) : listSubBeam(1).name = "B1" : listSubBeam(1).dati(0) = 150 : listSubBeam(1).dati(1) = 450
        initSlabSetList(1) : listSlabSet(1).name = "F1" : listSlabSet(1).dati(0) = 1
        listSlabSet(1).dati(4) = 2 : listSlabSet(1).dati(5) = 2 : listSlabSet(1).dati(7) = 1 : listSlabSet(1).dati(9) = 2
        initSlabSetList(2) : listSlabSet(2).name = "F2" : listSlabSet(2).dati(4) = 1 : listSlabSet(2).dati(9) = 1

        For k = 0 To 2
            Dim d(,,) As Integer = listFloor(k).dati
            For i = 0 To 1
                For j = 0 To 1
                    d(i, j, 0) = 1 : d(i, j, 1) = 1
                Next
            Next
            For i = 0 To 2
                d(i, 0, 2) = 1 : d(i, 0, 3) = 1
            Next
            If k < 2 Then   '壁
                d(0, 0, 4) = 2 : d(1, 0, 4) = 1 : d(0, 1, 4) = 1 : d(1, 1, 4) = 1
                d(0, 0, 5) = 1 : d(2, 0, 5) = 1
            End If
            If k > 0 Then   '床組と片持梁
                For i = 0 To 1
                    d(i, 0, 6) = 2 : d(i, 0, 7) = 1 : d(i, 0, 8) = 1
                Next
                d(0, 0, 11) = 2
            End If
        Next
        listFloor(1).dati(0, 0, 6) = 1
    End Sub

    ''' <summary>Starts the program, builds the model, turns to the elevation and calculates.</summary>
    Friend Shared Function calcModel(Optional addToModel As Action = Nothing) As frmMain
        Dim f = startMain()
        ' The plan view is left while the model is empty and entered again, so that it reloads
        ' the floors built here instead of writing its empty plan back.
        f.tabContents.SelectedIndex = 4
        buildModel()
        If addToModel IsNot Nothing Then addToModel()
        f.tabContents.SelectedIndex = 0
        f.tabContents.SelectedIndex = 4
        Dim t = answerModal(Function(m) pressButton(m, "OK"))   ' an error box must not hang the test
        f.btnCalc.PerformClick()
        t.Stop()
        Assert.Equal(2, CInt(getPrivate(f, "calcDone")))
        Assert.Equal(" 計算が終了しました", f.lvInfo.Items(f.lvInfo.Items.Count - 1).Text)
        Return f
    End Function

    ''' <summary>Opens the result window with btnResult, picks a view and returns its rows.</summary>
    Private Shared Function resultRows(f As frmMain, view As Func(Of frmShowResult, RadioButton)) As List(Of String())
        Dim rows As New List(Of String())
        Dim t = answerModal(Function(w)
                                If Not TypeOf w Is frmShowResult Then Return False
                                Dim r As frmShowResult = w
                                view(r).Checked = True
                                For Each it As ListViewItem In r.lvResult.Items
                                    rows.Add(it.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(c) c.Text).ToArray())
                                Next
                                r.Close()
                                Return True
                            End Function)
        f.btnResult.PerformClick()
        t.Stop()
        Return rows
    End Function

    Private Shared Function draw(f As frmMain) As Bitmap
        Dim bmp As New Bitmap(f.picCanvas.Width, f.picCanvas.Height)
        f.picCanvas.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))     ' the canvas's own Paint
        Return bmp
    End Function

    ''' <summary>How many of every other pixel in both directions differ between two drawings.</summary>
    Private Shared Function pixelsDiffer(a As Bitmap, b As Bitmap) As Integer
        Dim differ = 0
        For x = 0 To a.Width - 1 Step 2
            For y = 0 To a.Height - 1 Step 2
                If a.GetPixel(x, y) <> b.GetPixel(x, y) Then differ += 1
            Next
        Next
        Return differ
    End Function

    <Fact>
    Sub CalculationWithoutFloorAreaReportsAnError()
        Dim f = newModel()                               ' beams but no slabs: no floor area
        pick(f.lvBeam, "G1")
        clickNode(f, 0, 0) : clickNode(f, 1, 0)
        f.mnuCalc.PerformClick()
        Assert.Equal(0, CInt(getPrivate(f, "calcDone")))
        Assert.Equal(3, f.lvInfo.Items(0).ImageIndex)
        closeMain(f)
    End Sub

    <Fact>
    Sub EachResultViewDrawsEachFrame()
        Dim f = calcModel()
        Dim radios() As RadioButton = {f.radResult0, f.radResult1, f.radResult2, f.radResult3, f.radResult4,
                                       f.radResult5, f.radResult6, f.radResult7, f.radResult8, f.radResult9}
        For fr = 0 To shape.ynum + shape.xnum - 1
            f.cboTarget.SelectedIndex = fr
            For v = 0 To 9
                radios(v).Checked = True
                Assert.Equal(v, CInt(getPrivate(f, "curResult")))
                draw(f).Dispose()
            Next
        Next
        closeMain(f)
    End Sub

    <Fact>
    Sub LoadTermsViewShowsTheLoadTerms()
        ' View 2 prints the beams' load terms resf(0..4); clearing them must change the drawing.
        Dim f = calcModel()
        f.radResult2.Checked = True
        Dim before = draw(f)
        For i = 1 To listWallBeam.Count - 1
            For k = 0 To 4
                listWallBeam(i).resf(k) = 0
            Next
        Next
        Assert.True(pixelsDiffer(before, draw(f)) > 20)
        closeMain(f)
    End Sub

    <Fact>
    Sub ChkMomentFlipsTheSeismicMomentDiagram()
        Dim f = calcModel()
        f.radResult6.Checked = True
        Dim plus = draw(f)
        f.chkMoment.Checked = True
        Assert.True(pixelsDiffer(plus, draw(f)) > 50)
        closeMain(f)
    End Sub

    <Fact>
    Sub ResultWindowShowsEachItem()
        Dim f = calcModel()
        Dim rows As New List(Of Integer)
        Dim area As String = ""
        Dim t = answerModal(Function(w)
                                If Not TypeOf w Is frmShowResult Then Return False
                                Dim r As frmShowResult = w
                                For Each rb In {r.radSumWall1, r.radSumWall2, r.radWeight, r.radEload, r.radTau, r.radRatio, r.radRe}
                                    rb.Checked = True
                                    rows.Add(r.lvResult.Items.Count)
                                Next
                                r.radSumWall1.Checked = True
                                area = r.lvResult.Items(0).SubItems(1).Text
                                r.Close()
                                Return True
                            End Function)
        f.mnuResult.PerformClick()
        t.Stop()
        Assert.Equal({4, 4, 18, 2, 4, 10, 2}, rows.ToArray())
        Assert.Equal("35.0", area)      '7 m x 5 m
        closeMain(f)
    End Sub

    ''' <summary>
    ''' CF1 on the -X edge between X1/Y1 and X1/Y2 on levels 2 and R: slab S2 (住宅, load 1) and
    ''' tip beam B1.
    ''' </summary>
    Private Shared Sub addCantiSlab()
        initSlabSetList(3) : listSlabSet(3).name = "CF1" : listSlabSet(3).type = 1
        listSlabSet(3).dati(0) = 5 : listSlabSet(3).dati(4) = 2 : listSlabSet(3).dati(7) = 1
        For k = 1 To 2
            listFloor(k).dati(0, 1, 11) = 2
            listFloor(k).dati(0, 0, 17) = 3
        Next
    End Sub

    <Fact>
    Sub StoreyOneTakesTheZoneFactor()
        Dim f = calcModel(Sub() shape.dati(3) = 90)     ' 地域係数 0.9
        Dim rows = resultRows(f, Function(r) r.radEload)
        Assert.Equal("0.18", rows.Last()(5))            ' C of storey 1, listed last
        closeMain(f)
    End Sub

    <Fact>
    Sub WallCheckUsesTheAreasEnteredDirectly()
        ' 床面積 直接入力: 50 m2 on each floor instead of the 35 m2 of slabs.
        Dim f = calcModel(Sub()
                              shape.dati(0) = 1 : shape.area(1) = 50 : shape.area(2) = 50
                          End Sub)
        Dim rows = resultRows(f, Function(r) r.radSumWall1)
        Assert.Equal("50.0", rows(1)(1))                ' X, storey 1
        Assert.Equal(CStr(Int(listResult(0).resf(10) / 50)), rows(1)(3))
        closeMain(f)
    End Sub

    <Fact>
    Sub SubBeamWeighsItsOwnSpan()
        ' F1's sub-beam B1 in the 4000 x 5000 panel on level 2 spans 4.0 m along X, 5.0 m along Y.
        Dim weight = Function(kind As Integer, slabType As Integer)
                         Dim f = calcModel(Sub()
                                               listSlabSet(1).dati(0) = kind : listSlabSet(1).dati(9) = slabType
                                           End Sub)
                         Dim row = resultRows(f, Function(r) r.radWeight).Find(Function(c) c(1) = "小梁の重量")
                         closeMain(f)
                         Return CDbl(row(2))
                     End Function
        Assert.InRange(weight(1, 2) / 4.0 - weight(3, 5) / 5.0, -0.03, 0.03)   ' X方向小梁, Y方向小梁 per metre
    End Sub

    <Fact>
    Sub BuildingInformationLeavesNoResultsDrawn()
        ' 地震時の応力, then 建物の基本情報 → 完了 with a new storey height: the canvas's last drawing
        ' is the frame without results.
        Dim f = calcModel()
        f.radResult6.Checked = True
        Dim painted As Bitmap = Nothing, drawing = False
        AddHandler f.picCanvas.Paint, Sub()
                                          If drawing Then Return
                                          drawing = True : painted = draw(f) : drawing = False
                                      End Sub
        Dim t = answerModal(Function(d)
                                Dim fr = TryCast(d, frmBldInfo)
                                If fr Is Nothing Then Return False
                                fr.dgvZ.Rows(0).Cells(1).Value = "3200"
                                fr.btnOk.PerformClick()
                                Return True
                            End Function)
        f.mnuBldInfo.PerformClick()
        t.Stop()
        Assert.Equal(0, pixelsDiffer(painted, draw(f)))
        closeMain(f)
    End Sub

    <Fact>
    Sub CantileverSlabTakesTheLoadOfItsSlab()
        ' The slab's load, not the slab's own index, must be loaded.
        Dim subBeams = Function() Enumerable.Range(0, shape.znum).Sum(Function(k) listResult(k).resf(4))  ' 小梁の重量
        Dim f = calcModel(Sub()
                              addCantiSlab()
                              listLoad(1).dati(7) = 0                ' 住宅 takes no snow
                          End Sub)
        Dim withSlab = listCantiBeam(1).resf(0)
        Dim tipBeams = subBeams()
        Assert.Equal(0.0, listCantiBeam(1).resf(4))    ' no snow on the 住宅 slab
        closeMain(f)
        f = calcModel()
        Assert.True(withSlab > listCantiBeam(1).resf(0))
        closeMain(f)
        ' Snow on the 住宅 slab leaves the tip beam's weight as it was.
        f = calcModel(AddressOf addCantiSlab)
        Assert.Equal(tipBeams, subBeams(), 6)
        closeMain(f)
    End Sub

    <Fact>
    Sub CantileverRestsOnTheWallUnderItsRoot()
        ' CG1 also at X3 on Y1, pointing +X, on levels 2 and R: it rests on the wall column under
        ' X3, the one at X1 on the column under X1.
        Dim f = calcModel(Sub()
                              For k = 1 To 2
                                  listFloor(k).dati(2, 0, 12) = 2
                              Next
                          End Sub)
        Dim wall As New Dictionary(Of String, Integer)
        For i = 1 To listCantiBeam.Count - 1
            wall(listCantiBeam(i).dati(4) & "/" & listCantiBeam(i).dati(6)) = listCantiBeam(i).dati(7)   ' level / axis
        Next
        For fl = 1 To 2
            Assert.True(wall(fl & "/2") > 0)
            Assert.NotEqual(wall(fl & "/0"), wall(fl & "/2"))
        Next
        closeMain(f)
    End Sub

    ''' <summary>Y3, 4000 beyond Y2, framed and walled like Y1-Y2, with F2 in both new panels.</summary>
    Private Shared Sub addY3()
        shape.ynum = 3 : shape.ylen(1) = 4000
        For k = 0 To 2
            Dim d(,,) As Integer = listFloor(k).dati
            For i = 0 To 1
                d(i, 2, 0) = 1 : d(i, 2, 1) = 1
            Next
            For i = 0 To 2
                d(i, 1, 2) = 1 : d(i, 1, 3) = 1
            Next
            If k < 2 Then d(0, 2, 4) = 1 : d(1, 2, 4) = 1 : d(0, 1, 5) = 1 : d(2, 1, 5) = 1
            If k > 0 Then
                For i = 0 To 1
                    d(i, 1, 6) = 2 : d(i, 1, 7) = 1 : d(i, 1, 8) = 1
                Next
            End If
        Next
    End Sub

    <Fact>
    Sub PanelBeyondASkewedPanelIsLoaded()
        ' X2 on Y2 shifted 500 along X (斜め軸): the panel X1-X2 / Y1-Y2 is not rectangular, and F2
        ' in the panel after it, X1-X2 / Y2-Y3, must still load level 2.
        Dim slabLoad = Function(placed As Boolean)
                           Dim f = calcModel(Sub()
                                                 addY3()
                                                 shape2.dir = 1 : shape2.move(1, 1) = 500
                                                 If Not placed Then listFloor(1).dati(0, 1, 6) = 0
                                             End Sub)
                           Dim load = listResult(1).resf(2)             ' 床の固定荷重 of level 2
                           closeMain(f)
                           Return load
                       End Function
        Assert.True(slabLoad(True) > slabLoad(False))
    End Sub

    <Fact>
    Sub StoreyShearsReachEveryColumnBelow()
        ' Three storeys: a wall column's axial force from the beam shears is its own storey's plus
        ' the whole of the column above, and a beam's shear is its end moments over its span
        ' between column centres.
        Dim f = calcModel(Sub()
                              shape.znum = 4 : shape.zlen(2) = 2900 : shape.height = 8.8
                              shape.zname(2) = "3" : shape.zname(3) = "R" : shape.stdBeam(3) = 600
                              listFloor(3).dati = listFloor(2).dati.Clone()
                              listFloor(2).dati = listFloor(1).dati.Clone()
                          End Sub)
        Dim shear = Function(b As Integer) If(b > 0, listWallBeam(b).resf(12), 0.0)
        Dim stacked = 0
        For c = 1 To listWallCol.Count - 1
            Dim below = listWallCol(c).dati(8)
            If below = 0 Then Continue For
            Dim own = shear(listWallCol(below).dati(4)) - shear(listWallCol(below).dati(5))
            Assert.Equal(own + listWallCol(c).resf(6), listWallCol(below).resf(6), 6)
            stacked += 1
        Next
        Assert.True(stacked >= 4)
        For b = 1 To listWallBeam.Count - 1
            Dim w = listWallBeam(b)
            Assert.Equal(w.resf(10) + w.resf(11), w.resf(12) * 0.001 * w.dati(2), 6)
        Next
        closeMain(f)
    End Sub

    <Fact>
    Sub FoundationBeamTakesTheAxisOfTheBeamAbove()
        ' No wall at X1-X2 on Y2 in storey 1: the foundation beam there starts at X1, as does the
        ' beam above it.
        Dim f = calcModel(Sub() listFloor(0).dati(0, 1, 4) = 0)
        Dim zone(,) As Integer = Nothing
        Dim pairs = 0
        For n = 1 To getAllZone(1, 0, zone)
            If zone(n, 2) <> 1 OrElse zone(n, 6) = 0 Then Continue For
            Assert.Equal(listWallBeam(zone(n, 5)).dati(12), listWallBeam(zone(n, 6)).dati(12))
            pairs += 1
        Next
        Assert.True(pairs > 0)
        closeMain(f)
    End Sub

    <Fact>
    Sub ShallowBeamReportsItsDeflection()
        Dim f = calcModel(Sub() listBeam(1).dati(1) = 350)         ' G1 350 deep
        Assert.Contains(f.lvInfo.Items.Cast(Of ListViewItem)(), Function(it) it.Text.Contains("壁梁の長期たわみ量がスパンの1/250を上回ります"))
        closeMain(f)
    End Sub

    <Fact>
    Sub SecondLayerBarsMoveTheEffectiveDepth()
        ' The same four top bars at the left end, in one layer and then in two: only the effective
        ' depth differs, and with it the left-end bending ratios.
        Dim ratios = Function(layer2 As Integer)
                         Dim f = calcModel(Sub()
                                               listBeam(1).dati(3) = 4 - layer2 : listBeam(1).dati(4) = layer2
                                           End Sub)
                         Dim r As New List(Of Double)
                         For i = 1 To listWallBeam.Count - 1
                             r.Add(listWallBeam(i).resf(13)) : r.Add(listWallBeam(i).resf(17))
                         Next
                         closeMain(f)
                         Return r
                     End Function
        Assert.NotEqual(ratios(0), ratios(2))
    End Sub

    Private Shared ReadOnly slab As String = Path.Combine(Path.GetTempPath(), "ezwtest.r01.xml")
    Private Shared ReadOnly beam As String = Path.Combine(Path.GetTempPath(), "ezwtest.r17.xml")

    ''' <summary>小梁の設計データ: 床の書き出し and 小梁の書き出し into slab and beam, then closes.</summary>
    Private Shared Sub exportSubMemb(f As frmMain)
        File.Delete(slab) : File.Delete(beam)
        Dim t = answerModal(Function(m)
                                If TypeOf m Is frmSubMemb Then
                                    Dim d As frmSubMemb = m
                                    d.BeginInvoke(Sub()
                                                      d.btnSlab.PerformClick()
                                                      d.btnBeam.PerformClick()
                                                      d.Close()
                                                  End Sub)
                                    Return True
                                End If
                                ' One file dialog serves both buttons, so it is answered each time it shows.
                                If answerFileDialog(m, If(File.Exists(slab), beam, slab), "Save") Then Return False
                                Return pressButton(m, "OK")
                            End Function)
        clickLink(f.lnkSubMemb)
        t.Stop()
    End Sub

    <Fact>
    Sub SlabAndSubBeamExportIsWellFormedXml()
        Dim f = calcModel(AddressOf addCantiSlab)
        exportSubMemb(f)
        Dim x As New Xml.XmlDocument
        x.Load(slab)
        ' F2 on R holds slab S1 (屋根: 180 mm, 4.0 kN/m2)
        Dim r = x.SelectSingleNode("//Record[starts-with(Name, 'S1 : R')]")
        Assert.Equal("180", r.SelectSingleNode("t").InnerText)
        Assert.Equal("4.00", r.SelectSingleNode("w").InnerText)
        x.Load(beam)
        ' sub-beam B1 of F1 carries slab S2 (住宅: 3.0 kN/m2)
        Assert.Equal("B1", x.SelectSingleNode("//Span[@Name]/@Name").Value)
        Assert.Equal("3.00", x.SelectSingleNode("//Val[@Name='w']").InnerText)
        ' B1 at the tip of CF1 on levels 2 and R
        Assert.Equal(2, x.SelectNodes("//Record[contains(Name, '片持梁先端')]").Count)
        closeMain(f)
    End Sub

    <Fact>
    Sub ElevenSubBeamsInALineExportAsOneGroup()
        ' Twelve X axes and F1 (X sub-beam B1) in all eleven panels on level 2.
        Dim f = calcModel(Sub()
                              shape.xnum = 12
                              For i = 0 To 11
                                  shape.xname(i) = "X" & (i + 1)
                                  If i > 1 And i < 11 Then shape.xlen(i) = 3000
                              Next
                              For k = 0 To 2
                                  Dim d(,,) As Integer = listFloor(k).dati
                                  For i = 0 To 11
                                      d(i, 0, 0) = 1 : d(i, 0, 1) = 1 : d(i, 1, 0) = 1 : d(i, 1, 1) = 1
                                      d(i, 0, 2) = 1 : d(i, 0, 3) = 1
                                      If k = 1 Then d(i, 0, 6) = 1 : d(i, 0, 7) = 1 : d(i, 0, 8) = 1
                                  Next
                                  For v = 0 To 8 : d(11, 0, v) = 0 : d(11, 1, v) = 0 : Next
                                  d(11, 0, 2) = 1 : d(11, 0, 3) = 1
                              Next
                          End Sub)
        exportSubMemb(f)
        Dim x As New Xml.XmlDocument
        x.Load(beam)
        Assert.Equal("X12", x.SelectNodes("//右軸")(10).InnerText)
        closeMain(f)
    End Sub

    <Fact>
    Sub MemberDesignDetailsAndPrintGoToEzWallMat()
        Dim f = calcModel()
        curDir = AppDomain.CurrentDomain.BaseDirectory & "\"       ' ezWallMat.exe is built beside ezWall.exe
        ' 詳細: ezWallMat gets the wall results and shows them until it is closed.
        Dim cmdline As String = ""
        Dim closer = Threading.Tasks.Task.Run(Sub()
                                                  Dim p = childProcess("ezWallMat.exe")
                                                  cmdline = File.ReadAllText("/proc/" & p.Id & "/cmdline")
                                                  p.Kill()
                                              End Sub)
        f.lstMatItem.SelectedIndex = 1                              ' 耐力壁
        clickLink(f.lnkShowMat)
        closer.Wait()
        Assert.Contains(pathWall, cmdline)
        ' 印刷: ezWallMat prints from the work folder and hands the next page number back.
        Dim page As Integer = getPrivate(f, "prnPageNum2")
        clickLink(f.lnkPrintMat)
        Assert.True(CInt(getPrivate(f, "prnPageNum2")) > page)
        closeMain(f)
    End Sub

End Class
