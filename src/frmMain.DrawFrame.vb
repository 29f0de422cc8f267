Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Frame and Result"

    '== 軸組図と計算結果の表示 (印刷の軸組図 TPrint.printFrame を画面の縮尺 lenPix で描く)
    '   curFrame : 0..ynum-1 Y通り, ynum.. X通り.  curResult : radResult0..9
    Private Sub drawFrame(ByVal g As Graphics)
        ' Nothing is drawn, not even the white background, while the model is empty.
        If isEmpty() Then Exit Sub
        Dim f As Integer = CInt(curFrame)
        Dim tick(maxAxis), ys(maxFloor), axis(maxAxis) As Single
        ' Frames below ynum run along X, so their nodes are counted by xnum; the other frames run
        ' along Y and use ynum.
        Dim n As Integer = If(f < shape.ynum, shape.xnum, shape.ynum)
        ' setScale の目盛 (移動量の最小値だけずらしてある) に通りの各節点の位置を重ねる
        For i As Integer = 0 To n - 1
            tick(i) = If(f < shape.ynum, xPos(i), yPos(i))
            ' Every node is placed from the first tick plus its real distance divided by lenPix,
            ' so for example posFrame 6000 at lenPix 20 lies 300 px right of tick(0).
            axis(i) = tick(0) + posFrame(f, i) / lenPix
        Next
        For iz As Integer = 0 To shape.znum - 1
            ys(iz) = zPos(iz)
        Next

        ' 結果は計算済みでモデルの変更がない間だけ. 7..9 は断面検定 (calcDone = 2) の後
        Dim view As Integer = curResult
        ' Any result choice falls back to 0, the plain frame, until a result exists that still
        ' matches the model.
        If calcDone = 0 OrElse calcChanged <> 0 OrElse (view >= 7 AndAlso calcDone < 2) Then view = 0
        ' 印刷項目: 軸組図, 架構モデル, 荷重項, 常時, 積雪時, 地震時. 6..9 は架構モデルの線のみ (19)
        Dim items() As Integer = {2, 14, 15, 16, 17, 18, 19, 19, 19, 19}

        ' 印刷用の色 (白地に黒) で描くので, 背景は白
        g.Clear(Color.White)
        Dim prn As New TPrint
        ' items is indexed by the adjusted view, so a reset view always gets item 2.
        prn.drawFrameView(g, lenPix, tick, ys, axis, f, items(view), calcDone)
        ' The moment view gets sign -1 when chkMoment is checked and 1 otherwise.
        If view = 6 Then prn.drawMomentView(g, axis, ys, f, If(chkMoment.Checked, -1, 1))
        If view >= 7 Then drawRatio(g, axis, ys, f, view)
    End Sub

    '== 検定比 (7 壁梁, 8 耐力壁, 9 片持梁) を架構モデルの線の上に表示. 1 を超える値は赤
    Private Sub drawRatio(ByVal g As Graphics, ByVal axis() As Single, ByVal ys() As Single,
                          ByVal f As Integer, ByVal view As Integer)
        Dim h As Single = stdFont.GetHeight(g)
        Dim yg(maxFloor) As Single
        For iz As Integer = 0 To shape.znum - 1
            ' Each level is moved by half of that floor's stdBeam in pixels, e.g. stdBeam 600 at
            ' lenPix 20 moves it 15 px.
            yg(iz) = ys(iz) + infoFrame(f).stdBeam(iz) / 2 / lenPix
        Next
        Dim notes() As String = {"壁梁の検定比の最大値 ( M 曲げ, Q せん断 ). 梁の上 : 長期, 下 : 短期, 雪 : 積雪時",
                                 "耐力壁の検定比 ( M 曲げ, Q せん断 )", "片持梁の検定比 ( M 曲げ, Q せん断 )"}
        ' view must be 7 to 9 here, because notes has three entries and is indexed by view - 7.
        g.DrawString(notes(view - 7), stdFont, Brushes.Black, 8, 8)

        If view = 9 Then
            Dim frm(maxAxis, maxFloor, numFrameData) As Integer
            Dim nmax As Integer = makeFrameData(f, frm)
            For iz As Integer = 0 To shape.znum - 1
                ' The left end slot 6 is labelled left of axis(0), and the right end slot 7 right
                ' of axis(nmax), with M a line above Q.
                If frm(0, iz, 6) > 0 Then stackRatio(g, listCantiBeam(frm(0, iz, 6)).resf(2), listCantiBeam(frm(0, iz, 6)).resf(3), axis(0) - 4, yg(iz), h + 2, 2, 2)
                If frm(nmax, iz, 7) > 0 Then stackRatio(g, listCantiBeam(frm(nmax, iz, 7)).resf(2), listCantiBeam(frm(nmax, iz, 7)).resf(3), axis(nmax) + 4, yg(iz), h + 2, 2, 1)
            Next
            Exit Sub
        End If

        ' Walls and wall beams are read zone by zone for each storey, and zoneInfo(f, iz, 0) gives
        ' the zone count.
        For iz As Integer = shape.znum - 2 To 0 Step -1
            Dim x1 As Single = axis(0)
            For i As Integer = 1 To zoneInfo(f, iz, 0)
                Dim info() As Integer = getOneZone(f, iz, i)
                ' x1 carries the running left edge, so zones must come in order along the frame.
                Dim x2 As Single = x1 + info(1) / lenPix
                If view = 7 And info(2) = 1 Then
                    beamRatio(g, info(5), x1, x2, yg(iz + 1), h)
                    If iz = 0 Then beamRatio(g, info(6), x1, x2, yg(iz), h)   '1階は下端の梁も
                ElseIf view = 8 And info(2) = 2 Then
                    stackRatio(g, listWallCol(info(4)).resf(7), listWallCol(info(4)).resf(8), (x1 + x2) / 2 + 3,
                               (yg(iz) + yg(iz + 1)) / 2, h, 0, 1)
                End If
                x1 = x2
            Next
        Next
    End Sub

    '== 壁梁1本の検定比 (各欄の最大値): 線の上に長期, 下に短期と積雪時
    Private Sub beamRatio(ByVal g As Graphics, ByVal id As Integer, ByVal x1 As Single, ByVal x2 As Single,
                          ByVal y As Single, ByVal h As Single)
        Dim r() As Double = listWallBeam(id).resf
        Dim xc As Single = (x1 + x2) / 2
        ' Above the line, M is the largest of resf 13 to 15 and Q is resf 16. Below it, M is the
        ' larger of 17 and 18 and Q is 20.
        pairRatio(g, "", Math.Max(r(13), Math.Max(r(14), r(15))), r(16), xc, y - h - 2)
        pairRatio(g, "", Math.Max(r(17), r(18)), r(20), xc, y + 2)
        ' The snow row is drawn only when dati(13) is positive, one text height under the
        ' short-term row.
        If listWallBeam(id).dati(13) > 0 Then pairRatio(g, "雪 ", Math.Max(r(32), Math.Max(r(33), r(34))), r(35), xc, y + h + 2)
    End Sub

    Private Sub pairRatio(ByVal g As Graphics, ByVal head As String, ByVal m As Double, ByVal q As Double,
                          ByVal xc As Single, ByVal y As Single)
        ' M is right-aligned to end 2 px left of the centre and Q starts 2 px right of it, so the
        ' pair straddles xc.
        putRatio(g, head & "M " & ratioText(m), xc - 2, y, 2, m)
        putRatio(g, "Q " & ratioText(q), xc + 2, y, 1, q)
    End Sub

    '== 曲げ m を y の上 (up だけ上), せん断 q を y の下 (down だけ下) に. pos 1 : x の右, 2 : x の左
    Private Sub stackRatio(ByVal g As Graphics, ByVal m As Double, ByVal q As Double, ByVal x As Single,
                           ByVal y As Single, ByVal up As Single, ByVal down As Single, ByVal pos As Integer)
        putRatio(g, "M " & ratioText(m), x, y - up, pos, m)
        putRatio(g, "Q " & ratioText(q), x, y + down, pos, q)
    End Sub

    Private Function ratioText(ByVal v As Double) As String
        ' A value such as 0.8567 is shown as "0.86".
        Return v.ToString("0.00")
    End Function

    '== 文字列 s を x の右 (pos 1) か左 (2) に描く. value > 1 は赤
    Private Sub putRatio(ByVal g As Graphics, ByVal s As String, ByVal x As Single, ByVal y As Single,
                         ByVal pos As Integer, ByVal value As Double)
        If pos = 2 Then x -= g.MeasureString(s, stdFont).Width
        ' The colour is tested on the unrounded value, so 1.004 prints "1.00" but is red.
        g.DrawString(s, stdFont, If(value > 1, Brushes.Red, Brushes.Black), x, y)
    End Sub

    '== 表示する計算結果の選択 (Tag "0".."9")
    Private Sub radResult_CheckedChanged(sender As Object, e As EventArgs) Handles radResult0.CheckedChanged,
            radResult1.CheckedChanged, radResult2.CheckedChanged, radResult3.CheckedChanged, radResult4.CheckedChanged,
            radResult5.CheckedChanged, radResult6.CheckedChanged, radResult7.CheckedChanged, radResult8.CheckedChanged,
            radResult9.CheckedChanged
        ' CheckedChanged also fires on the button being cleared, so only the newly checked one
        ' sets curResult.
        If Not sender.Checked Then Exit Sub
        curResult = CInt(sender.Tag)
        ' Refresh repaints the canvas at once with the new selection.
        picCanvas.Refresh()
    End Sub

#End Region

End Class
