' The member-list links of the main window and the dialogs they open.
Public Class ListTests
    Inherits WindowTest

    ''' <summary>
    ''' Clicks a list link of f; the dialog of type T is answered by fill, every message box with OK.
    ''' Returns the number of message boxes.
    ''' </summary>
    Private Shared Function openList(Of T As Form)(f As frmMain, link As String, fill As Action(Of T)) As Integer
        ' boxes counts the message boxes the second timer answers; started ensures fill runs on
        ' the first dialog of type T only.
        Dim boxes As Integer = 0
        Dim started As Boolean = False
        ' The two timers tick side by side, so message boxes raised by buttons that fill presses
        ' are answered with OK while the dialog stays open.
        Dim tDlg = answerModal(Function(x)
                                   If TypeOf x IsNot T OrElse started Then Return False
                                   started = True
                                   fill(CType(x, T))
                                   Return True
                               End Function)
        Dim tMsg = answerModal(Function(x)
                                   ' The list dialog is left to the other timer; returning False
                                   ' keeps it unmarked for this one.
                                   If TypeOf x Is T Then Return False
                                   boxes += 1
                                   Return pressButton(x, "OK")
                               End Function)
        ' Find searches nested controls and the first match is taken; the modal dialog runs inside
        ' this call, which returns once it closes, and the timers tick meanwhile.
        clickLink(CType(f.Controls.Find(link, True)(0), LinkLabel))
        tDlg.Stop()
        tMsg.Stop()
        Return boxes
    End Function

    ''' <summary>
    ''' Joins item texts with commas in list order, e.g. "梁なし,CG1,G1", so a whole list is checked in
    ''' one comparison.
    ''' </summary>
    Private Shared Function lvNames(lv As ListView) As String
        Dim names As New List(Of String)
        For Each item As ListViewItem In lv.Items
            names.Add(item.Text)
        Next
        Return String.Join(",", names)
    End Function

    ''' <summary>
    ''' The new beam goes at index listBeam.Count, so with only entry 0 present the first call fills
    ''' index 1; width 300 is the value CancelRestoresTheList checks afterwards.
    ''' </summary>
    Private Shared Sub addBeam(name As String, used As Integer)
        Dim n As Integer = listBeam.Count
        initBeamList(n)
        listBeam(n).name = name
        listBeam(n).dati(0) = 300
        listBeam(n).used = used
    End Sub

    <Fact>
    Sub BeamListAddsBeamsAndCantilevers()
        Dim f = startMain()
        openList(Of frmBeamList)(f, "lnkBeamList",
            Sub(d)
                d.txtName.Text = "G1" : d.txtB.Text = "300" : d.txtD.Text = "600"
                d.btnAdd.PerformClick()
                d.txtName.Text = "CG1" : d.cboType.SelectedIndex = 1 : d.txtL.Text = "1500"
                d.txtBar0.Text = "3/2" : d.chkSame.Checked = True
                d.btnAdd.PerformClick()
                d.btnOk.PerformClick()
            End Sub)
        ' The expected order puts CG1 before G1 although G1 was added first.
        Assert.Equal("梁なし,CG1,G1", lvNames(f.lvBeam))
        ' The size column shows txtB x txtD as "300 x 600".
        Assert.Equal("300 x 600", f.lvBeam.Items(2).SubItems(1).Text)
        Dim b = listBeam(findBeamName("CG1"))
        ' cboType index 1 is stored as type 1 with imgIndex 2, and txtL goes to dati(20).
        Assert.Equal({1, 2, 1500}, {b.type, b.imgIndex, b.dati(20)})
        ' 中央・右端は左端と同じ: the centre and right top bars are written as 3/2 too.
        Assert.Equal({3, 2, 3, 2, 1}, {b.dati(7), b.dati(8), b.dati(11), b.dati(12), b.dati(18)})
        f.Dispose()
    End Sub

    <Fact>
    Sub WallListAddsWall()
        Dim f = startMain()
        openList(Of frmWallList)(f, "lnkWallList",
            Sub(d)
                d.txtName.Text = "W18" : d.txtMemo.Text = "外壁" : d.txtT.Text = "180"
                d.cboOpen.SelectedIndex = 1
                d.txtO1.Text = "500" : d.txtO5.Text = "700"
                d.btnAdd.PerformClick()
                d.btnOk.PerformClick()
            End Sub)
        Assert.Equal("壁なし,W18", lvNames(f.lvWall))
        ' Index 1 is W18; index 0 is the 壁なし entry.
        Dim w = listWall(1)
        ' 1開口 uses X1..H1 only, so X2 is not stored.
        Assert.Equal({180, 1, 500, 0, 1}, {w.dati(9), w.dati(0), w.dati(1), w.dati(5), w.imgIndex})
        f.Dispose()
    End Sub

    <Fact>
    Sub LoadListAddsLoadAndSlab()
        Dim f = startMain()
        openList(Of frmLoadList)(f, "lnkLoadList",
            Sub(d)
                d.txtName.Text = "住居"
                d.txtLoadName0.Text = "仕上げ" : d.txtLoad0.Text = "600"
                d.txtLoadName2.Text = "スラブ" : d.txtLoad2.Text = "3600"
                d.txtLive0.Text = "1800" : d.txtLive1.Text = "600"
                d.btnAdd.PerformClick()
                d.txtSlabName.Text = "S1" : d.cboSlabLoad.SelectedIndex = 1
                d.btnSlabAdd.PerformClick()
                d.btnOk.PerformClick()
            End Sub)
        Dim l = listLoad(1)
        ' The dead-load items are packed to the front, as the print stops at the first 0.
        Assert.Equal({"仕上げ", "スラブ", ""}, {l.loadName(0), l.loadName(1), l.loadName(2)})
        ' total(0) is the dead load 600 + 3600 = 4200; the other totals add txtLive0 and txtLive1,
        ' giving 4200 + 1800 = 6000 and 4200 + 600 = 4800.
        Assert.Equal({4200, 6000, 4800}, {l.total(0), l.total(1), l.total(2)})
        ' cboSlabLoad index 1 links S1 to load 1, 住居.
        Assert.Equal({"S1", "1"}, {listSlab(1).name, CStr(listSlab(1).loadIndex)})
        f.Dispose()
    End Sub

    <Fact>
    Sub SubBeamListAddsSubBeam()
        Dim f = startMain()
        openList(Of frmSubBeamList)(f, "lnkSubBeam",
            Sub(d)
                d.txtName.Text = "b1" : d.txtB.Text = "200" : d.txtD.Text = "450"
                d.chkWall.Checked = True : d.txtWT.Text = "150"
                d.btnAdd.PerformClick()
                d.btnOk.PerformClick()
            End Sub)
        Assert.Equal(1, findSubBeamName("b1"))
        ' Checking chkWall stores 1 in dati(2), with txtWT in dati(3).
        Assert.Equal({200, 450, 1, 150}, {listSubBeam(1).dati(0), listSubBeam(1).dati(1), listSubBeam(1).dati(2), listSubBeam(1).dati(3)})
        f.Dispose()
    End Sub

    <Fact>
    Sub SlabSetListAddsSetsAndCantileverSlab()
        Dim f = startMain()
        ' S1 and b1 are put in the lists before the dialog opens, so cboSlab2 and cboSub1 have an
        ' entry at index 1 to pick.
        ReDim Preserve listSlab(1)
        listSlab(1).name = "S1"
        initSubBeamList(1)
        listSubBeam(1).name = "b1"
        openList(Of frmSlabSetList)(f, "lnkSlabSet",
            Sub(d)
                d.txtName.Text = "F1" : d.cboKind.SelectedIndex = 2 : d.cboSecond.SelectedIndex = 1
                d.txtPos1.Text = "1500" : d.cboSub1.SelectedIndex = 1 : d.cboSlab2.SelectedIndex = 1
                d.btnAdd.PerformClick()
                d.txtName.Text = "C1" : d.cboKind.SelectedIndex = 5
                d.btnAdd.PerformClick()
                d.btnOk.PerformClick()
            End Sub)
        Assert.Equal("床組なし,C1,F1", lvNames(f.lvSlabSet))
        Dim s = listSlabSet(1)
        ' cboKind and cboSecond indices go to dati(0) and dati(1), and txtPos1 to dati(2); type 0
        ' and imgIndex 1 mark an ordinary set.
        Assert.Equal({2, 1, 1500, 0, 1, 1, 3, 0, 1}, {s.dati(0), s.dati(1), s.dati(2), s.dati(4), s.dati(5), s.dati(7), s.dati(9), s.type, s.imgIndex})
        Dim c = listSlabSet(2)
        ' Kind 5 gives type 1 and imgIndex 2, and leaves dati(1) and dati(9) at 0.
        Assert.Equal({5, 0, 0, 1, 2}, {c.dati(0), c.dati(1), c.dati(9), c.type, c.imgIndex})
        f.Dispose()
    End Sub

    <Fact>
    Sub UserLoadListAddsLoad()
        Dim f = startMain()
        openList(Of frmUserLoadList)(f, "lnkUserLoadList",
            Sub(d)
                d.txtName.Text = "P1" : d.cboType.SelectedIndex = 5
                d.txtP0.Text = "0.5" : d.txtP4.Text = "4.5"
                d.btnAdd.PerformClick()
                d.btnOk.PerformClick()
            End Sub)
        Assert.Equal("荷重なし,P1", lvNames(f.lvUserLoad))
        ' cboType index 5 is stored as type 6, one above the index, and imgIndex takes the same
        ' value.
        Assert.Equal({6.0, 6.0, 0.5, 4.5}, {listUserLoad(1).type, listUserLoad(1).imgIndex, listUserLoad(1).param(0), listUserLoad(1).param(4)})
        f.Dispose()
    End Sub

    <Fact>
    Sub CancelRestoresTheList()
        Dim f = startMain()
        ' G1 is put in before the dialog opens, so it is row 0 of the dialog's list.
        addBeam("G1", 0)
        openList(Of frmBeamList)(f, "lnkBeamList",
            Sub(d)
                d.lvList.Items(0).Selected = True
                d.txtB.Text = "999"
                d.btnUpdate.PerformClick()
                d.txtName.Text = "G2"
                d.btnAdd.PerformClick()
                d.btnCancel.PerformClick()
            End Sub)
        ' After Cancel, the count of 2 (entry 0 and G1) shows that G2 is gone, and width 300 shows
        ' that the update to 999 was undone.
        Assert.Equal(2, listBeam.Count)
        Assert.Equal(300, listBeam(1).dati(0))
        f.Dispose()
    End Sub

    <Fact>
    Sub DuplicateAndPercentNamesAreRefused()
        Dim f = startMain()
        addBeam("G1", 0)
        Dim boxes = openList(Of frmBeamList)(f, "lnkBeamList",
            Sub(d)
                d.txtName.Text = "G1"
                d.btnAdd.PerformClick()
                d.txtName.Text = "G%"
                d.btnAdd.PerformClick()
                d.btnOk.PerformClick()
            End Sub)
        ' The duplicate G1 and the name with % each raise one box, and neither is added.
        Assert.Equal(2, boxes)
        Assert.Equal(2, listBeam.Count)
        f.Dispose()
    End Sub

    <Fact>
    Sub DeletingAnEntryInUseIsRefused()
        Dim f = newModel()
        pick(f.lvBeam, "G1")
        ' Clicking two adjacent nodes places G1 between them, which gives it a use count.
        clickNode(f, 0, 0) : clickNode(f, 1, 0)          ' on the plan being edited
        Dim boxes = openList(Of frmBeamList)(f, "lnkBeamList",
            Sub(d)
                pick(d.lvList, "G1") : d.btnDelete.PerformClick()
                pick(d.lvList, "CG1") : d.btnDelete.PerformClick()
                d.btnOk.PerformClick()
            End Sub)
        Assert.Equal(1, boxes)
        ' G1 is refused and keeps a use count of 1; CG1 is unused, so it is deleted and marked -1.
        Assert.Equal({1, -1}, {listBeam(1).used, listBeam(2).used})
        Assert.Equal("梁なし,G1", lvNames(f.lvBeam))
        closeMain(f)
    End Sub

    <Fact>
    Sub LoadUsedByASlabIsRefused()
        Dim f = startMain()
        Dim boxes = openList(Of frmLoadList)(f, "lnkLoadList",
            Sub(d)
                d.txtName.Text = "住居" : d.btnAdd.PerformClick()
                d.txtSlabName.Text = "S1" : d.cboSlabLoad.SelectedIndex = 1 : d.btnSlabAdd.PerformClick()
                d.btnDelete.PerformClick()               ' 住居 is still selected
                d.btnOk.PerformClick()
            End Sub)
        Assert.Equal(1, boxes)
        ' The refusal comes from S1's reference; the load's own used count stays 0.
        Assert.Equal(0, listLoad(1).used)
        f.Dispose()
    End Sub

    <Fact>
    Sub BeamIsDeletedAfterAllPlacementsAre()
        Dim f = newModel()
        pick(f.lvBeam, "G1")
        clickNode(f, 0, 0) : clickNode(f, 1, 0)
        ' The confirmation may show English or Japanese buttons, so both are tried.
        Dim t = answerModal(Function(m) pressButton(m, "Yes") OrElse pressButton(m, "はい"))
        f.mnuDelAll.PerformClick()
        t.Stop()
        Dim boxes = openList(Of frmBeamList)(f, "lnkBeamList",
            Sub(d)
                pick(d.lvList, "G1") : d.btnDelete.PerformClick()
                d.btnOk.PerformClick()
            End Sub)
        ' With every placement gone, G1 deletes without a box and is marked -1.
        Assert.Equal(0, boxes)
        Assert.Equal(-1, listBeam(1).used)
        closeMain(f)
    End Sub

End Class
