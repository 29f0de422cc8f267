Public Class FileTests

    <Fact>
    Sub SavedModelOpensWhole()
        Dim f = startMain()
        shape.xnum = 3 : shape.ynum = 2 : shape.znum = 3
        For i As Integer = 0 To 2
            shape.xname(i) = "X" & (i + 1) : shape.yname(i) = "Y" & (i + 1) : shape.zname(i) = CStr(i)
            shape.xlen(i) = 6000 : shape.ylen(i) = 5000 : shape.zlen(i) = 3000
        Next
        shape.dati(12) = 2 : shape.area(1) = 12.5 : shape.height = 6.3
        shape2.dir = 1 : shape2.move(1, 1) = 300 : shape2.maxMovex = 300
        initBeamList(1) : listBeam(1).name = "G1" : listBeam(1).dati(1) = 650
        initWallList(1) : listWall(1).name = "W1" : listWall(1).memo = "外壁"
        initLoadList(1) : listLoad(1).name = "床" : listLoad(1).loadName(0) = "仕上" : listLoad(1).total(1) = 5400
        ReDim Preserve listSlab(1) : listSlab(1).name = "S1" : listSlab(1).loadIndex = 1
        initSubBeamList(1) : listSubBeam(1).name = "B1"
        initSlabSetList(1) : listSlabSet(1).name = "F1" : listSlabSet(1).dati(4) = 1
        initUserLoadList(1) : listUserLoad(1).name = "L1" : listUserLoad(1).param(2) = 1.25
        listFloor(2).dati(1, 1, 4) = 1
        print.title = "test" : print.prnItem(5) = True
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "ezwtest.ezw")
        Assert.Equal(1, callPrivate(f, "dataToFile", path))

        initShape() : initShape2() : callPrivate(f, "initData")
        callPrivate(f, "showData", path)
        Assert.Equal({3, 2, 3}, {shape.xnum, shape.ynum, shape.znum})
        Assert.Equal("X3", shape.xname(2))
        Assert.Equal(12.5, shape.area(1))
        Assert.Equal(6.3, shape.height)
        Assert.Equal(2, shape.dati(12))
        Assert.Equal(300, shape2.move(1, 1))
        Assert.Equal(650, listBeam(1).dati(1))
        Assert.Equal("外壁", listWall(1).memo)
        Assert.Equal("仕上", listLoad(1).loadName(0))
        Assert.Equal(5400, listLoad(1).total(1))
        Assert.Equal(1, listSlab(1).loadIndex)
        Assert.Equal("B1", listSubBeam(1).name)
        Assert.Equal(1, listSlabSet(1).dati(4))
        Assert.Equal(1.25, listUserLoad(1).param(2))
        Assert.Equal(1, listFloor(2).dati(1, 1, 4))
        Assert.Equal("test", print.title)
        Assert.True(print.prnItem(5))
        Assert.Equal("ezwtest - かんたん壁式構造", f.Text)
        Assert.Equal("1 (" & path & ")", f.mnuRecent0.Text)
        closeMain(f)
    End Sub

End Class
