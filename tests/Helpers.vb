' Shared by the tests: runs the program's forms on the test thread and answers modal windows.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Helpers

    ''' <summary>
    ''' Starts a timer that, while the next modal call runs, hands each newly opened form to
    ''' answer until it returns True (the form is then taken as answered).
    ''' </summary>
    Function answerModal(answer As Func(Of Form, Boolean)) As Timer
        Dim seen As New List(Of Form)
        For Each f As Form In Application.OpenForms : seen.Add(f) : Next
        Dim t As New Timer With {.Interval = 200}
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

    ''' <summary>Clicks the canvas at node (i, j) of the plan, offset by (dx, dy) pixels.</summary>
    Sub clickNode(f As frmMain, i As Integer, j As Integer, Optional dx As Integer = 0, Optional dy As Integer = 0)
        Dim vp(,,) As Integer = getPrivate(f, "viewPlan")
        callPrivate(f, "picCanvas_MouseClick", f.picCanvas, New MouseEventArgs(MouseButtons.Left, 1, vp(i, j, 0) + dx, vp(i, j, 1) + dy, 0))
    End Sub

    ''' <summary>Closes the main window without the unsaved-changes prompt.</summary>
    Sub closeMain(f As frmMain)
        f.GetType().GetField("saveChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, 0)
        f.Close()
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
