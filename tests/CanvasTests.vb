''' <summary>
''' Places and removes members on frmMain's canvas by clicking nodes of the model from newModel,
''' then reads the result back from the plan array of the floor in view. Each member kind is picked
''' in its tab (beams 0, walls 1, slabs 2, loads 3) and in its list before clicking. A beam takes
''' two node clicks; the other members take one click offset into the bay or line they belong to.
''' The plan's third index selects a layer: 0 and 1 hold an X beam's type and span count, 2 a Y
''' beam, 4 walls, 6 slabs and 10 loads.
''' </summary>
Public Class CanvasTests
    Inherits WindowTest

    ''' <summary>
    ''' Reads frmMain's private plan array for the floor in view.
    ''' </summary>
    Private Function plan(f As frmMain) As Integer(,,)
        Return getPrivate(f, "plan")
    End Function


    <Fact>
    Sub BeamsWallsSlabsAndLoadsArePlacedAndRemoved()
        Dim f = newModel()
        pick(f.lvBeam, "G1")
        clickNode(f, 0, 0) : clickNode(f, 2, 0)         ' X beam over two bays
        clickNode(f, 0, 0) : clickNode(f, 0, 1)
        clickNode(f, 2, 0) : clickNode(f, 2, 1)
        clickNode(f, 0, 1) : clickNode(f, 2, 1)
        Dim p = plan(f)
        ' The start node gets type 1 and span 2; the middle node X2 gets type 1 and span −1,
        ' marking it as covered.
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
        ' Selecting the first load entry and clicking the same spot clears the load.
        f.lvUserLoad.Items(0).Selected = True
        clickNode(f, 0, 0, 0, -30)
        Assert.Equal(0, plan(f)(0, 0, 10))

        f.tabContents.SelectedIndex = 0
        f.lvBeam.Items(0).Selected = True                ' 梁なし removes the beam and what it carries
        clickNode(f, 0, 0) : clickNode(f, 2, 0)
        p = plan(f)
        ' Clearing the beam also clears the wall and the slab placed on it.
        Assert.Equal({0, 0, 0}, {p(0, 0, 0), p(0, 0, 4), p(0, 0, 6)})
        closeMain(f)
    End Sub

    <Fact>
    Sub CantileverBeamsCarryACantileverSlab()
        Dim f = newModel()
        listSlabSet(2).dati(7) = 0                       ' 先端小梁 なし: its name is drawn too
        Dim crash As Exception = Nothing
        ' Paint errors reach Application.ThreadException instead of failing the test, so the
        ' handler keeps the exception for the check at the end.
        Dim onCrash As Threading.ThreadExceptionEventHandler = Sub(s, e) crash = e.Exception
        AddHandler Application.ThreadException, onCrash  ' a paint error (red cross) lands here
        pick(f.lvBeam, "G1")
        clickNode(f, 0, 0) : clickNode(f, 1, 0)
        pick(f.lvBeam, "CG1")
        ' The second click, offset from the same node, sets the cantilever direction.
        clickNode(f, 0, 0) : clickNode(f, 0, 0, 0, 60)   ' below the Y1 line: direction 3
        clickNode(f, 1, 0) : clickNode(f, 1, 0, 0, 60)
        ' Layer 13 holds the cantilever beam's list index, which is 2 for CG1.
        Assert.Equal({2, 2}, {plan(f)(0, 0, 13), plan(f)(1, 0, 13)})
        clickNode(f, 2, 0) : clickNode(f, 2, 0, -60, 0)  ' X3 is not on the -X side: refused
        Assert.Equal(0, plan(f)(2, 0, 11))

        f.tabContents.SelectedIndex = 2
        pick(f.lvSlabSet, "CF1")
        ' One click inside the bay between the two cantilevers puts CF1, index 2, in layer 15.
        clickNode(f, 0, 0, 30, 30)
        Assert.Equal(2, plan(f)(0, 0, 15))
        ' Forces a paint while the handler is attached, so drawing the slab whose tip sub-beam was
        ' set to none is exercised.
        f.picCanvas.Refresh()
        closeMain(f)
        ' The handler is removed before the assertion, so a failure does not leave it attached for
        ' later tests.
        RemoveHandler Application.ThreadException, onCrash
        Assert.Null(crash)
    End Sub

    <Fact>
    Sub BeamBetweenNodesOffOneLineIsRefused()
        Dim f = newModel()
        pick(f.lvBeam, "G1")
        ' X1/Y1 and X2/Y2 share neither an X line nor a Y line, so an error box appears and is
        ' answered with OK.
        Dim t = answerModal(Function(m) pressButton(m, "OK"))
        clickNode(f, 0, 0) : clickNode(f, 1, 1)
        t.Stop()
        ' Neither the X beam layer nor the Y beam layer is written.
        Assert.Equal(0, plan(f)(0, 0, 0))
        Assert.Equal(0, plan(f)(0, 0, 2))
        closeMain(f)
    End Sub

    <Fact>
    Sub FloorsKeepTheirOwnPlans()
        Dim f = newModel()
        pick(f.lvBeam, "G1")
        ' Floor index 1 is selected before drawing, so the first beam belongs to it.
        f.cboTarget.SelectedIndex = 1
        clickNode(f, 0, 0) : clickNode(f, 1, 0)
        ' lnkNext moves to floor index 2, where the Y beam is drawn.
        clickLink(f.lnkNext)
        clickNode(f, 0, 0) : clickNode(f, 0, 1)
        clickLink(f.lnkBefore)
        ' Back on floor 1, the plan holds only its own X beam and not floor 2's Y beam.
        Assert.Equal(1, plan(f)(0, 0, 0))
        Assert.Equal(0, plan(f)(0, 0, 2))
        ' listFloor keeps each floor's stored copy: floor 2 has the Y beam in layer 2 and no X
        ' beam.
        Assert.Equal(1, listFloor(2).dati(0, 0, 2))
        Assert.Equal(0, listFloor(2).dati(0, 0, 0))
        f.tabContents.SelectedIndex = 4                  ' elevation and back keep the floor
        f.tabContents.SelectedIndex = 0
        Assert.Equal(1, CInt(getPrivate(f, "curFloor")))
        Assert.Equal(1, plan(f)(0, 0, 0))
        closeMain(f)
    End Sub

    <Fact>
    Sub DeleteMenusClearTheirMembers()
        Dim f = newModel()
        f.cboTarget.SelectedIndex = 2
        pick(f.lvBeam, "G1")
        clickNode(f, 0, 2) : clickNode(f, 1, 2)
        pick(f.lvBeam, "CG1")
        clickNode(f, 0, 2) : clickNode(f, 0, 2, 0, -60)  ' above the last Y line: direction 4
        clickNode(f, 1, 2) : clickNode(f, 1, 2, 0, -60)
        f.tabContents.SelectedIndex = 1
        pick(f.lvWall, "W1")
        clickNode(f, 0, 2, 40, 0)
        f.tabContents.SelectedIndex = 2
        pick(f.lvSlabSet, "CF1")
        clickNode(f, 0, 2, 30, -30)
        ' The wall on the X beam is in layer 4 and the cantilever slab CF1 in layer 16.
        Assert.Equal({1, 2}, {plan(f)(0, 2, 4), plan(f)(0, 2, 16)})

        ' One handler answers the confirmation of each of the three delete menus, trying both the
        ' English and the Japanese button caption.
        Dim t = answerModal(Function(m) pressButton(m, "Yes") OrElse pressButton(m, "はい"))
        f.mnuDelSlab.PerformClick()
        Assert.Equal(0, plan(f)(0, 2, 16))
        f.mnuDelWall.PerformClick()
        ' Deleting walls leaves the beam they stood on.
        Assert.Equal({0, 1}, {plan(f)(0, 2, 4), plan(f)(0, 2, 0)})
        f.mnuDelAll.PerformClick()
        t.Stop()
        ' After everything is deleted, the view returns to floor 0.
        Assert.Equal(0, CInt(getPrivate(f, "curFloor")))
        f.cboTarget.SelectedIndex = 2                    ' the old plan of this floor does not come back
        Assert.Equal({0, 0}, {plan(f)(0, 2, 0), listFloor(2).dati(0, 2, 0)})
        closeMain(f)
    End Sub

    <Fact>
    Sub ListCleanupDeletesOnlyWhatNothingUses()
        Dim f = newModel()
        pick(f.lvBeam, "G1")
        clickNode(f, 0, 0) : clickNode(f, 1, 0)
        f.tabContents.SelectedIndex = 3
        pick(f.lvUserLoad, "L1")
        clickNode(f, 0, 0, 40, 0)
        Dim t = answerModal(Function(m) pressButton(m, "Yes") OrElse pressButton(m, "はい"))
        f.mnuListClean.PerformClick()
        t.Stop()
        ' CG1, W1, both slab sets, then the slab and the sub-beam only they used
        Assert.Equal({0, -1, -1, -1, -1, -1, -1, 0}, {listBeam(1).used - 1, listBeam(2).used, listWall(1).used, listSlab(1).used,
                     listSubBeam(1).used, listSlabSet(1).used, listSlabSet(2).used, listUserLoad(1).used - 1})
        ' Only 梁なし and the G1 beam in use remain in the beam list.
        Assert.Equal(2, f.lvBeam.Items.Count)
        Assert.Equal(5, f.lvInfo.Items.Count)
        closeMain(f)
    End Sub

    <Fact>
    Sub EachZoomStepEnlargesTheCanvas()
        Dim f = newModel()
        Dim w As Integer = f.picCanvas.Width
        Do While f.btnZoomIn.Enabled                     ' from the default zoom up to maxZoom
            f.btnZoomIn.PerformClick()
            Assert.True(f.picCanvas.Width > w)
            w = f.picCanvas.Width
        Loop
        f.mnuZoomOut.PerformClick()
        Assert.True(f.picCanvas.Width < w)
        closeMain(f)
    End Sub

End Class
