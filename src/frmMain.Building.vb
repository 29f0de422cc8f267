Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "BUILDING"

    '== New
    Private Sub mnuNew_Click(sender As Object, e As EventArgs) Handles mnuNew.Click

        If Not saveIfChanged(sender, e) Then Exit Sub

        clearModel()
        showModel()

        showBldInfo()

    End Sub

    '== Building Information
    Private Sub mnuBldInfo_Click(sender As Object, e As EventArgs) Handles mnuBldInfo.Click

        showBldInfo()

    End Sub

    Private Sub showBldInfo()

        Dim xnum As Integer = shape.xnum
        Dim ynum As Integer = shape.ynum
        Dim fr As New frmBldInfo
        If fr.ShowDialog() <> DialogResult.OK Then Exit Sub

        ' Placements are cleared in listFloor, so the working plan is stored first and reloaded
        ' below; the floor change made by initTarget then writes back the cleared plan.
        If isPlanView Then putPlanData()
        Dim m As Integer
        For k As Integer = 0 To 3
            Dim d(,,) As Integer = listFloor(k).dati
            For i As Integer = 0 To maxAxis
                For j As Integer = 0 To maxAxis
                    If k >= shape.znum Or i >= shape.xnum Or j >= shape.ynum Then
                        For m = 0 To numPlanData
                            d(i, j, m) = 0
                        Next
                        Continue For
                    End If
                    ' A beam or panel that reaches past the last axis goes too, and so does a
                    ' cantilever on the +X or +Y side that is no longer on the last axis.
                    If d(i, j, 0) > 0 And i + Math.Abs(d(i, j, 1)) > shape.xnum - 1 Then
                        For Each m In {0, 1, 4, 9, 15, 16}
                            d(i, j, m) = 0
                        Next
                    End If
                    If d(i, j, 2) > 0 And j + Math.Abs(d(i, j, 3)) > shape.ynum - 1 Then
                        For Each m In {2, 3, 5, 10, 17, 18}
                            d(i, j, m) = 0
                        Next
                    End If
                    If i + d(i, j, 7) > shape.xnum - 1 Or j + d(i, j, 8) > shape.ynum - 1 Then
                        For Each m In {6, 7, 8}
                            d(i, j, m) = 0
                        Next
                    End If
                    If i <> shape.xnum - 1 Then
                        d(i, j, 12) = 0 : d(i, j, 18) = 0
                    End If
                    If j <> shape.ynum - 1 Then
                        d(i, j, 14) = 0 : d(i, j, 16) = 0
                    End If
                Next
            Next
        Next

        ' The node shifts are kept by axis index, so they make no sense after a count change.
        If xnum <> shape.xnum Or ynum <> shape.ynum Then
            shape2 = New BldInfo2
            initShape2()
        End If

        setPosPlan()
        setPosFrame()
        If curFloor > shape.znum - 1 Then curFloor = shape.znum - 1
        plan = getPlanData(CInt(curFloor))
        ' cboTarget's handler takes the first floor or frame of the new list.
        initTarget()
        setScale()
        setStatus()
        initStatusBar()
        setChanged(1)
        picCanvas.Refresh()

    End Sub

    '== Design Conditions
    Private Sub mnuBldDetail_Click(sender As Object, e As EventArgs) Handles mnuBldDetail.Click

        If isEmpty() Then
            showError(msgEmpty)
            Exit Sub
        End If
        Dim fr As New frmBldDetail
        If fr.ShowDialog() = DialogResult.OK Then
            setChanged(1)
        End If

    End Sub

#End Region

End Class
