''' <summary>
''' Saves a model to a chosen path, reopens it in a new main window and again through the
''' recent-files menu, and checks that each value set beforehand comes back. Values are written
''' straight into the shared shape, shape2, list and print data, and beams and walls are placed on
''' the canvas, so module data and the floor plan both go through the file. A second test opens a
''' file that is not a model and expects an empty model afterwards. File dialogs and message boxes
''' are answered by handlers given to answerModal.
''' </summary>
Public Class FileTests
    Inherits WindowTest

    <Fact>
    Sub SaveAsOpenAndRecentBringTheModelBack()
        Dim f = newModel()
        shape.dati(12) = 2 : shape.area(1) = 12.5 : shape.height = 6.3
        shape2.dir = 1 : shape2.move(1, 1) = 300
        listWall(1).memo = "外壁"
        ' The Japanese names check that text survives saving and loading, not only numbers.
        initLoadList(1) : listLoad(1).name = "床" : listLoad(1).loadName(0) = "仕上" : listLoad(1).total(1) = 5400
        listSlab(1).loadIndex = 1
        listUserLoad(1).param(2) = 1.25
        pick(f.lvBeam, "G1")
        clickNode(f, 0, 0) : clickNode(f, 1, 0)
        f.tabContents.SelectedIndex = 1
        pick(f.lvWall, "W1")
        clickNode(f, 0, 0, 40, 0)
        print.title = "test" : print.prnItem(5) = True
        ' The folder name contains brackets like those the recent-file entry puts around the path.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "ezw (1)", "ezwtest.ezw")     ' 最近使ったファイル shows it in brackets
        Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        ' Deleting the file first means the save dialog never meets an existing file.
        File.Delete(path)
        Dim t = answerModal(Function(m) answerFileDialog(m, path, "Save"))
        f.mnuName.PerformClick()
        t.Stop()
        Assert.Equal("ezwtest - かんたん壁式構造", f.Text)
        Assert.Equal("1 (" & path & ")", f.mnuRecent0.Text)

        closeMain(f)
        f = startMain()                                  ' opening is the first thing a new window does
        t = answerModal(Function(m) answerFileDialog(m, path, "Open"))
        f.mnuOpen.PerformClick()
        t.Stop()
        pump()
        Assert.True(f.Visible)
        Assert.Equal({3, 3, 3}, {shape.xnum, shape.ynum, shape.znum})
        Assert.Equal({12.5, 6.3}, {shape.area(1), shape.height})
        Assert.Equal({2, 300}, {shape.dati(12), shape2.move(1, 1)})
        Assert.Equal("外壁", listWall(1).memo)
        Assert.Equal("仕上", listLoad(1).loadName(0))
        Assert.Equal({5400, 1}, {listLoad(1).total(1), listSlab(1).loadIndex})
        Assert.Equal(1.25, listUserLoad(1).param(2))
        ' Floor 0's stored plan holds the beam in layer 0 and the wall in layer 4, both placed
        ' before saving.
        Assert.Equal({1, 1}, {listFloor(0).dati(0, 0, 0), listFloor(0).dati(0, 0, 4)})
        Assert.Equal("test", print.title)
        Assert.True(print.prnItem(5))

        ' Clearing a value and then opening from the recent menu shows that the file really is
        ' read again.
        listWall(1).memo = ""
        f.mnuRecent0.PerformClick()
        Assert.Equal("外壁", listWall(1).memo)
        closeMain(f)
        f = startMain()                                  ' the next start reads the recent files
        Assert.Equal("1 (" & path & ")", f.mnuRecent0.Text)
        closeMain(f)
    End Sub

    <Fact>
    Sub UnreadableFileLeavesACleanModel()
        Dim f = newModel()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "broken.ezw")
        File.WriteAllText(path, "not a model")
        ' The same handler answers the Open dialog and then presses OK on the error box that
        ' follows.
        Dim t = answerModal(Function(m) answerFileDialog(m, path, "Open") OrElse pressButton(m, "OK"))
        f.btnOpen.PerformClick()
        t.Stop()
        ' A failed read leaves an empty model: no axes and only list entry 0.
        Assert.Equal(0, shape.xnum)
        Assert.Equal(0, listBeam.Count - 1)
        Assert.Equal("無題 - かんたん壁式構造", f.Text)
        closeMain(f)
    End Sub

End Class
