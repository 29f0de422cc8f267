Imports System.Linq

' Shared by the tests: runs the program's forms on the test thread and answers modal windows.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Helpers

    Friend ReadOnly timers As New List(Of Timer)

    ''' <summary>
    ''' Starts a timer that, while the next modal call runs, hands each newly opened form to
    ''' answer until it returns True (the form is then taken as answered).
    ''' </summary>
    Function answerModal(answer As Func(Of Form, Boolean)) As Timer
        Dim seen As New List(Of Form)
        For Each f As Form In Application.OpenForms : seen.Add(f) : Next
        Dim t As New Timer With {.Interval = 200}
        timers.Add(t)
        AddHandler t.Tick, Sub()
                               Dim forms As New List(Of Form)
                               For Each f As Form In Application.OpenForms : forms.Add(f) : Next
                               For Each f As Form In forms
                                   If Not seen.Contains(f) AndAlso f.Visible AndAlso answer(f) Then seen.Add(f)
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>Answers every message box with the button whose text starts with buttonText.</summary>
    Function pressButton(f As Form, buttonText As String) As Boolean
        For Each c As Control In allControls(f)
            If TypeOf c Is Button AndAlso c.Text.StartsWith(buttonText) Then
                CType(c, Button).PerformClick()
                Return True
            End If
        Next
        Return False
    End Function

    Function allControls(c As Control) As List(Of Control)
        Dim res As New List(Of Control)
        For Each x As Control In c.Controls
            res.Add(x)
            res.AddRange(allControls(x))
        Next
        Return res
    End Function

    ''' <summary>Calls a private member of the form (a handler or a routine) by name.</summary>
    Function callPrivate(f As Object, name As String, ParamArray args() As Object) As Object
        Return f.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, args)
    End Function

    Function getPrivate(f As Object, name As String) As Object
        Return f.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
    End Function

    ''' <summary>Clicks a link as a user would: the link raises its own LinkClicked event.</summary>
    Sub clickLink(l As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(l, {New LinkLabelLinkClickedEventArgs(l.Links(0))})
    End Sub

    ''' <summary>Waits for the process that this test run started from a file named name; Nothing if none.</summary>
    Function childProcess(name As String) As Process
        Dim thisRun As Integer = Process.GetCurrentProcess().Id
        For n As Integer = 1 To 100
            For Each p In Process.GetProcesses()
                Try
                    Dim stat As String = File.ReadAllText("/proc/" & p.Id & "/stat")     ' the parent id follows the name's ")" and the state
                    If CInt(stat.Substring(stat.LastIndexOf(")") + 2).Split(" "c)(1)) = thisRun AndAlso
                       File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(name) Then Return p
                Catch ex As IOException
                End Try
            Next
            Threading.Thread.Sleep(100)
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks the canvas at node (i, j) of the plan, offset by (dx, dy) pixels.</summary>
    Sub clickNode(f As frmMain, i As Integer, j As Integer, Optional dx As Integer = 0, Optional dy As Integer = 0)
        Dim vp(,,) As Integer = getPrivate(f, "viewPlan")
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(
            f.picCanvas, {New MouseEventArgs(MouseButtons.Left, 1, vp(i, j, 0) + dx, vp(i, j, 1) + dy, 0)})
    End Sub

    ''' <summary>Answers Mono's file dialog: types the path into its file-name box and presses the button.</summary>
    Function answerFileDialog(m As Form, filePath As String, buttonText As String) As Boolean
        Dim boxes = allControls(m).FindAll(Function(c) c.GetType() Is GetType(ComboBox))
        If boxes.Count < 2 Then Return False
        boxes(1).Text = filePath
        Return pressButton(m, buttonText)
    End Function

    ''' <summary>Closes the main window, answering いいえ if it asks to save.</summary>
    Sub closeMain(f As frmMain)
        Dim t = answerModal(Function(m) m.Text = "確認" AndAlso pressButton(m, "No"))
        f.Close()
        t.Stop()
    End Sub

    ' A 3 x 3 grid on three levels with a beam, a cantilever beam, a wall, a slab set, a
    ' cantilever slab set and an additional load in the lists, as the dialogs would leave them.
    Function newModel() As frmMain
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

    Sub pick(lv As ListView, name As String)
        For Each it As ListViewItem In lv.Items
            it.Selected = (it.Text = name)
        Next
    End Sub

    Sub pump()
        Application.DoEvents()
    End Sub

    ''' <summary>Creates and shows the main window as the program does.</summary>
    Function startMain() As frmMain
        Dim f As New frmMain()
        f.Show()
        pump()
        Return f
    End Function

End Module

''' <summary>
''' Every test class: after each test, passed or failed, no answering timer runs on and no main
''' window is left to ask a later test whether to save.
''' </summary>
Public MustInherit Class WindowTest
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each t In timers : t.Stop() : Next
        timers.Clear()
        For Each f In Application.OpenForms.OfType(Of frmMain)().ToList()
            closeMain(f)
        Next
    End Sub

End Class
