Public Class CanvasTests

    ' A 3 x 3 grid on three levels with a beam, a cantilever beam, a wall, a slab set, a
    ' cantilever slab set and an additional load in the lists, as the dialogs would leave them.
    Private Function newModel() As frmMain
        Dim f = startMain()
        shape.xnum = 3 : shape.ynum = 3 : shape.znum = 3
        For i As Integer = 0 To 2
            shape.xname(i) = "X" & (i + 1) : shape.yname(i) = "Y" & (i + 1) : shape.zname(i) = CStr(i)
            shape.xlen(i) = 6000 : shape.ylen(i) = 5000 : shape.zlen(i) = 3000
        Next
        initBeamList(1) : listBeam(1).name = "G1" : listBeam(1).dati(0) = 300 : listBeam(1).dati(1) = 600
        initBeamList(2) : listBeam(2).name = "CG1" : listBeam(2).type = 1 : listBeam(2).dati(20) = 1500
        initWallList(1) : listWall(1).name = "W1" : listWall(1).dati(9) = 180
        ReDim Preserve listSlab(1) : listSlab(1).name = "S1"
        initSubBeamList(1) : listSubBeam(1).name = "B1"
        initSlabSetList(1) : listSlabSet(1).name = "F1" : listSlabSet(1).dati(4) = 1 : listSlabSet(1).dati(9) = 1
        initSlabSetList(2) : listSlabSet(2).name = "CF1" : listSlabSet(2).type = 1 : listSlabSet(2).dati(0) = 5
        listSlabSet(2).dati(4) = 1 : listSlabSet(2).dati(7) = 1
        initUserLoadList(1) : listUserLoad(1).name = "L1" : listUserLoad(1).type = 2
        For Each m In {"setPosPlan", "setPosFrame", "setScale", "initTarget", "initBeamLv", "initWallLv", "initSlabSetLv", "initUserLoadLv"}
            callPrivate(f, m)
        Next
        Return f
    End Function

    Private Function plan(f As frmMain) As Integer(,,)
        Return getPrivate(f, "plan")
    End Function

    Private Sub pick(lv As ListView, name As String)
        For Each it As ListViewItem In lv.Items
            it.Selected = (it.Text = name)
        Next
    End Sub

    <Fact>
    Sub BeamsWallsSlabsAndLoadsArePlacedAndRemoved()
        Dim f = newModel()
        pick(f.lvBeam, "G1")
        clickNode(f, 0, 0) : clickNode(f, 2, 0)         ' X beam over two bays
        clickNode(f, 0, 0) : clickNode(f, 0, 1)
        clickNode(f, 2, 0) : clickNode(f, 2, 1)
        clickNode(f, 0, 1) : clickNode(f, 2, 1)
        Dim p = plan(f)
        Assert.Equal({1, 2, 1, -1}, {p(0, 0, 0), p(0, 0, 1), p(1, 0, 0), p(1, 0, 1)})
        Assert.Equal({2, 1}, {p(0, 0, 7), p(0, 0, 8)})   ' the beams close one panel

        f.tabContents.SelectedIndex = 1
        pick(f.lvWall, "W1")
        clickNode(f, 1, 0, 40, 0)                        ' on the second bay of the X beam
        Assert.Equal(1, plan(f)(0, 0, 4))

        f.tabContents.SelectedIndex = 2
        pick(f.lvSlabSet, "F1")
        clickNode(f, 1, 0, 20, -20)
        Assert.Equal(1, plan(f)(0, 0, 6))

        f.tabContents.SelectedIndex = 3
        pick(f.lvUserLoad, "L1")
        clickNode(f, 0, 0, 0, -30)
        Assert.Equal(1, plan(f)(0, 0, 10))
        f.lvUserLoad.Items(0).Selected = True
        clickNode(f, 0, 0, 0, -30)
        Assert.Equal(0, plan(f)(0, 0, 10))

        f.tabContents.SelectedIndex = 0
        f.lvBeam.Items(0).Selected = True                ' 梁なし removes the beam and what it carries
        clickNode(f, 0, 0) : clickNode(f, 2, 0)
        p = plan(f)
        Assert.Equal({0, 0, 0}, {p(0, 0, 0), p(0, 0, 4), p(0, 0, 6)})
        closeMain(f)
    End Sub

    <Fact>
    Sub CantileverBeamsCarryACantileverSlab()
        Dim f = newModel()
        pick(f.lvBeam, "G1")
        clickNode(f, 0, 0) : clickNode(f, 1, 0)
        pick(f.lvBeam, "CG1")
        clickNode(f, 0, 0) : clickNode(f, 0, 0, 0, 60)   ' below the Y1 line: direction 3
        clickNode(f, 1, 0) : clickNode(f, 1, 0, 0, 60)
        Assert.Equal({2, 2}, {plan(f)(0, 0, 13), plan(f)(1, 0, 13)})
        clickNode(f, 2, 0) : clickNode(f, 2, 0, -60, 0)  ' X3 is not on the -X side: refused
        Assert.Equal(0, plan(f)(2, 0, 11))

        f.tabContents.SelectedIndex = 2
        pick(f.lvSlabSet, "CF1")
        clickNode(f, 0, 0, 30, 30)
        Assert.Equal(2, plan(f)(0, 0, 15))
        closeMain(f)
    End Sub

    <Fact>
    Sub BeamBetweenNodesOffOneLineIsRefused()
        Dim f = newModel()
        pick(f.lvBeam, "G1")
        Dim t = answerModal(Function(m) pressButton(m, "OK"))
        clickNode(f, 0, 0) : clickNode(f, 1, 1)
        t.Stop()
        Assert.Equal(0, plan(f)(0, 0, 0))
        Assert.Equal(0, plan(f)(0, 0, 2))
        closeMain(f)
    End Sub

    <Fact>
    Sub FloorsKeepTheirOwnPlans()
        Dim f = newModel()
        pick(f.lvBeam, "G1")
        f.cboTarget.SelectedIndex = 1
        clickNode(f, 0, 0) : clickNode(f, 1, 0)
        callPrivate(f, "lnkNext_LinkClicked", f.lnkNext, Nothing)
        clickNode(f, 0, 0) : clickNode(f, 0, 1)
        callPrivate(f, "lnkBefore_LinkClicked", f.lnkBefore, Nothing)
        Assert.Equal(1, plan(f)(0, 0, 0))
        Assert.Equal(0, plan(f)(0, 0, 2))
        Assert.Equal(1, listFloor(2).dati(0, 0, 2))
        Assert.Equal(0, listFloor(2).dati(0, 0, 0))
        f.tabContents.SelectedIndex = 4                  ' elevation and back keep the floor
        f.tabContents.SelectedIndex = 0
        Assert.Equal(1, CInt(getPrivate(f, "curFloor")))
        Assert.Equal(1, plan(f)(0, 0, 0))
        closeMain(f)
    End Sub

End Class
