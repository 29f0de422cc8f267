Imports System.Linq

''' <summary>
''' Drives frmMain's building dialogs and checks what they leave in the shared shape, shape2,
''' listFloor and plan data. Each test starts from newBuilding, which opens a main window and
''' answers the building-information dialog raised by 新規作成, so every later check begins from a 4×3
''' grid with three levels. A dialog handler is given to answerModal before the menu click that
''' raises the dialog, and Stop is called after the click. Handlers return False while the dialog
''' they expect has not yet reached the state they wait for. Each test ends with closeMain.
''' </summary>
Public Class BuildingTests
    Inherits WindowTest

    ' Fills the building-information dialog: spans per direction (axes = spans + 1), then 完了.
    Private Function fillInfo(d As Form, xs() As Integer, ys() As Integer, zs() As Integer) As Boolean
        ' Any other dialog is not this one's to answer, so the handler returns False for it.
        Dim fr = TryCast(d, frmBldInfo)
        If fr Is Nothing Then Return False
        ' The count boxes list span counts starting from one, so the index is spans minus one:
        ' three X spans give index 2, which newBuilding reads back as four X axes.
        fr.cboXnum.SelectedIndex = xs.Length - 1
        fr.cboYnum.SelectedIndex = ys.Length - 1
        fr.cboZnum.SelectedIndex = zs.Length - 1
        ' Lengths go into column 1 as text, one row per span, in the order given.
        For i As Integer = 0 To xs.Length - 1 : fr.dgvX.Rows(i).Cells(1).Value = CStr(xs(i)) : Next
        For i As Integer = 0 To ys.Length - 1 : fr.dgvY.Rows(i).Cells(1).Value = CStr(ys(i)) : Next
        For i As Integer = 0 To zs.Length - 1 : fr.dgvZ.Rows(i).Cells(1).Value = CStr(zs(i)) : Next
        fr.btnOk.PerformClick()
        Return True
    End Function


    ' New with 4 X axes (6000, 5000, 6000), 3 Y axes (5000, 5000) and 3 levels (3000, 3000).
    Private Function newBuilding() As frmMain
        Dim f = startMain()
        ' The handler is set up before the click because the dialog opens modally inside
        ' PerformClick.
        Dim t = answerModal(Function(d) fillInfo(d, {6000, 5000, 6000}, {5000, 5000}, {3000, 3000}))
        f.mnuNew.PerformClick()
        t.Stop()
        ' The three floor entries match the three levels given, which shows the dialog was
        ' completed.
        Assert.Equal(3, f.cboTarget.Items.Count)         ' a failed 新規作成 must not leave later boxes waiting
        Return f
    End Function

    <Fact>
    Sub NewBuildingGivesGridFloorsAndCanvas()
        Dim f = newBuilding()
        ' Axis counts are spans plus one: 3, 2 and 2 spans give 4, 3 and 3.
        Assert.Equal({4, 3, 3}, {shape.xnum, shape.ynum, shape.znum})
        Assert.Equal({6000, 5000, 6000, 5000, 5000, 3000, 3000}, {shape.xlen(0), shape.xlen(1), shape.xlen(2), shape.ylen(0), shape.ylen(1), shape.zlen(0), shape.zlen(1)})
        ' Axes are named X1…X4 and Y1…Y3, while levels are plain numbers, so the third level is
        ' "3".
        Assert.Equal({"X1", "X4", "Y3", "3"}, {shape.xname(0), shape.xname(3), shape.yname(2), shape.zname(2)})
        ' The canvas check after this line follows from the spans: 17000 mm / 25 = 680 px plus two
        ' 100 px margins gives 880, and 10000 mm gives 400 + 200 = 600.
        Assert.Equal({"1", "2", "3"}, f.cboTarget.Items.Cast(Of String)().ToArray())
        ' zoom 4 draws 25 mm a pixel with 100 px margins: 17000 mm wide, 10000 mm high.
        Assert.Equal({880, 600}, {f.picCanvas.Width, f.picCanvas.Height})
        ' posPlan is indexed by X axis, Y axis, then coordinate: X2 is one 6000 mm span from X1,
        ' and Y3 is two 5000 mm spans from Y1.
        Assert.Equal({6000, 10000}, {posPlan(1, 2, 0), posPlan(1, 2, 1)})
        Assert.Equal("無題 - かんたん壁式構造", f.Text)
        closeMain(f)
    End Sub

    <Fact>
    Sub DesignConditionsAreWritten()
        Dim f = newBuilding()
        Dim t = answerModal(Function(d)
                                Dim fr = TryCast(d, frmBldDetail)
                                If fr Is Nothing Then Return False
                                fr.cboArea.SelectedIndex = 1
                                ' Row 0 is the top level, so with three levels its value lands in
                                ' area(2), as checked below.
                                fr.dgvLevel.Rows(0).Cells(1).Value = "120.5"    ' top level first
                                fr.txtZ.Text = "0.9"
                                fr.cboSnow.SelectedIndex = 2
                                fr.txtSnowDepth.Text = "50"
                                fr.cboBar.SelectedIndex = 0
                                fr.btnOk.PerformClick()
                                Return True
                            End Function)
        f.mnuBldDetail.PerformClick()
        t.Stop()
        ' A Z value of 0.9 is kept as the integer 90 in dati(3). The combo indexes and the snow
        ' depth are stored as entered.
        Assert.Equal({1, 90, 2, 50, 0, 21}, {shape.dati(0), shape.dati(3), shape.dati(12), shape.dati(13), shape.dati(8), shape.dati(7)})
        Assert.Equal(120.5, shape.area(2))
        closeMain(f)
    End Sub

    <Fact>
    Sub NameWithPercentIsRefusedAndDialogStaysOpen()
        Dim f = newBuilding()
        ' stage tells the first visit of the information dialog from later ones; refused is set
        ' once the error box has been seen.
        Dim stage = 0, refused = False
        Dim t = answerModal(Function(d)
                                ' The error box is answered first so that the dialog it came from
                                ' can go on.
                                If d.Text = "エラー" Then
                                    refused = True
                                    Return pressButton(d, "OK")
                                End If
                                Dim fr = TryCast(d, frmBldInfo)
                                If fr Is Nothing Then Return False
                                If stage = 0 Then
                                    stage = 1
                                    fr.cboXnum.SelectedIndex = 0
                                    ' A single X span keeps the grid small; column 0 of the first
                                    ' row holds the axis name containing %.
                                    fr.dgvX.Rows(0).Cells(0).Value = "X%1"
                                    ' The click is posted with BeginInvoke so it runs after this
                                    ' handler returns, and the error box it raises reaches the
                                    ' handler as a separate dialog.
                                    fr.BeginInvoke(Sub() fr.btnOk.PerformClick())
                                    Return False
                                End If
                                If Not refused Then Return False
                                ' After the refusal the dialog must still be showing, so the name
                                ' can be corrected.
                                Assert.True(fr.Visible)
                                ' Cancelling lets the check below show that neither the single
                                ' span nor the new name reached shape.
                                fr.btnCancel.PerformClick()
                                Return True
                            End Function)
        f.mnuBldInfo.PerformClick()
        t.Stop()
        Assert.True(refused)
        Assert.Equal({4, "X1"}, {shape.xnum, shape.xname(0)})
        closeMain(f)
    End Sub

    <Fact>
    Sub SmallerGridClearsPlacementsOutsideIt()
        Dim f = newBuilding()
        initBeamList(1)
        ' Writing into the returned array stands in for placements made on screen on floor 0.
        Dim p(,,) As Integer = getPrivate(f, "plan")          ' floor 0, the working copy
        ' Layer 0 holds the beam type and layer 1 its span count: this is one bay starting at X1.
        p(0, 0, 0) = 1 : p(0, 0, 1) = 1                        ' X1-X2 stays
        ' The beam from X2 spans two bays, and X3 carries −1 as its continuation mark; with only
        ' three X axes left, its end would fall past X3.
        p(1, 0, 0) = 1 : p(1, 0, 1) = 2 : p(2, 0, 0) = 1 : p(2, 0, 1) = -1   ' X2-X4 reaches out
        listFloor(1).dati(3, 0, 2) = 1                          ' on X4
        listFloor(2).dati(0, 0, 2) = 1                          ' on the dropped level
        shape2.dir = 1 : shape2.move(1, 0) = 500
        ' Two X spans, unchanged Y spans and one Z span: three X axes and two levels.
        Dim t = answerModal(Function(d) fillInfo(d, {6000, 5000}, {5000, 5000}, {3000}))
        f.mnuBldInfo.PerformClick()
        t.Stop()
        p = getPrivate(f, "plan")
        ' The X1–X2 beam fits and stays; both nodes of the X2–X4 beam are cleared, not just the
        ' part beyond X3.
        Assert.Equal({1, 1, 0, 0, 0, 0}, {p(0, 0, 0), p(0, 0, 1), p(1, 0, 0), p(1, 0, 1), p(2, 0, 0), p(2, 0, 1)})
        ' Placements on X4 and on floor 2 are removed, since X4 and the third level no longer
        ' exist.
        Assert.Equal({0, 0}, {listFloor(1).dati(3, 0, 2), listFloor(2).dati(0, 0, 2)})
        Assert.Equal({0, 0}, {shape2.dir, shape2.move(1, 0)})
        Assert.Equal(2, f.cboTarget.Items.Count)
        closeMain(f)
    End Sub

    <Fact>
    Sub SkewedNodeMovesThePlan()
        Dim f = newBuilding()
        ' X chosen with X2 / Y1 moved past the span: 完了 refuses it (OK to the error), and 中止
        ' leaves no direction.
        Dim t = answerModal(Function(d)
                                Dim fr = TryCast(d, frmBldMove)
                                ' Anything other than frmBldMove here is the error box, answered
                                ' with OK.
                                If fr Is Nothing Then Return pressButton(d, "OK")
                                fr.radMove1.Checked = True
                                ' Item 3 is X2/Y1, as in the second dialog below, and column 2
                                ' holds its move. −7000 mm carries X2 past X1, which is only 6000
                                ' mm away.
                                fr.lvMove.Items(3).SubItems(2).Text = "-7000"
                                ' OK runs first and is refused, then Cancel closes the dialog;
                                ' both are posted so they run after this handler returns.
                                fr.BeginInvoke(Sub()
                                                   fr.btnOk.PerformClick()
                                                   fr.btnCancel.PerformClick()
                                               End Sub)
                                Return True
                            End Function)
        f.mnuMove.PerformClick()
        t.Stop()
        Assert.Equal(0, shape2.dir)
        ' stage tells the first visit, which opens the move editor, from the return visit that
        ' checks the editor's result.
        Dim stage = 0
        t = answerModal(Function(d)
                            If TypeOf d Is frmEditMove Then
                                CType(d, frmEditMove).txtMove.Text = "500"
                                CType(d, frmEditMove).btnOk.PerformClick()
                                Return True
                            End If
                            Dim fr = TryCast(d, frmBldMove)
                            If fr Is Nothing Then Return False
                            If stage = 0 Then
                                stage = 1
                                fr.radMove1.Checked = True
                                fr.lvMove.Items(3).Selected = True    ' X2 / Y1
                                ' The link click is posted, so the editor opens as its own modal
                                ' dialog for this same handler to answer.
                                fr.BeginInvoke(Sub() clickLink(fr.lnkUpdate))
                                Return False
                            End If
                            ' Waits until the edited value shows in the list before accepting.
                            If fr.lvMove.Items(3).SubItems(2).Text <> "500" Then Return False
                            fr.btnOk.PerformClick()
                            Return True
                        End Function)
        f.mnuMove.PerformClick()
        t.Stop()
        Assert.Equal({1, 500}, {shape2.dir, shape2.move(1, 0)})
        ' X2/Y1 moves from 6000 to 6000 + 500 = 6500 mm, while X2/Y2 keeps 6000, so only the
        ' chosen node shifts.
        Assert.Equal({6500, 6000}, {posPlan(1, 0, 0), posPlan(1, 1, 0)})
        Dim vp(,,) As Integer = getPrivate(f, "viewPlan")
        ' 500 mm / 25 mm per pixel = 20 px between the moved node and the unmoved one.
        Assert.Equal(vp(1, 1, 0) + 20, vp(1, 0, 0))            ' 500 mm at 25 mm a pixel
        closeMain(f)
    End Sub

End Class
