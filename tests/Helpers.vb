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

    ''' <summary>Where newModel opens its copy of the model, so a save goes there.</summary>
    Friend ReadOnly modelPath As String = Path.Combine(Path.GetTempPath(), "ezwmodel.ezw")

    ''' <summary>
    ''' Starts the program and opens (開く) tests/data/model.ezw, made with the program's own dialogs:
    ''' a 3 x 3 grid (6000, 5000) on three levels, beam G1, cantilever beam CG1, wall W1, slab S1,
    ''' sub-beam B1, slab set F1 (S1), cantilever slab set CF1 (S1, tip B1) and additional load L1.
    ''' </summary>
    Function newModel() As frmMain
        Dim f = startMain()
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "model.ezw"), modelPath, True)
        Dim t = answerModal(Function(m) answerFileDialog(m, modelPath, "Open"))
        f.btnOpen.PerformClick()
        t.Stop()
        Assert.Equal(3, f.cboTarget.Items.Count)         ' a failed 開く must not leave later boxes waiting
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
